' Builds the docked main window's three grids (a date list, a time list and a memo list), shows or
' hides the window as the pointer or focus comes and goes, lets the user drag its inner edge to
' resize it, and moves through the date list a year, month or week at a time. The constructor adds
' every grid column, and the navigation handlers find cells by those column names. Load runs
' AppInitialized before it wires the timers, the hourly backup check and the tray icon; Setup runs
' AppInitialized again. On close, pending cell edits are committed before WriteDiary runs, and
' then the owning frmMain is closed.
Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

    Dim acSource As New AutoCompleteStringCollection
    ''' <summary>
    ''' Started by Form_MouseEnter when ShowIdleTime is non-zero and stopped by Form_MouseLeave and
    ''' DragLeave, so the delayed show in tmIdle_Tick is cancelled if the pointer leaves before the
    ''' interval has passed.
    ''' </summary>
    Dim tmIdle As New Timer
    Dim tmAlarm As New Timer
    ''' <summary>
    ''' Given a one-hour interval in dlgMain_Load; its Tick handler is added there as well.
    ''' </summary>
    Dim tmBackup As New Timer
    Dim DialogFlag As Boolean = False
    ''' <summary>
    ''' Set to True at the start of dlgMain_FormClosed, so any code that reads it while the pending
    ''' edits are committed and WriteDiary runs already sees True.
    ''' </summary>
    Dim ChangeFlag As Boolean = False
    Dim InitializedFlag As Boolean = False

#Region " Windowsによって生成されたコード "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Dim Col As DataGridViewTextBoxColumn

        ' 日付行
        Col = New DataGridViewTextBoxColumn
        ' Each column's Name is also its header text, and the toolbar handlers look cells up by
        ' these exact names, so renaming a column here breaks those lookups. The order of the Add
        ' calls fixes each grid's column order.
        Col.Name = "DateColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Col.ReadOnly = True
        Me.dgvDateSchedule.Columns.Add(Col)

        ' 和暦年月日行
        Col = New DataGridViewTextBoxColumn
        Col.Name = "JapaneseLunisolarColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Col.ReadOnly = True
        Me.dgvDateSchedule.Columns.Add(Col)

        ' スケジュール行
        Col = New DataGridViewTextBoxColumn
        Col.Name = "ScheduleColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.ReadOnly = False
        Me.dgvDateSchedule.Columns.Add(Col)

        ' Both check columns on dgvDateSchedule are read-only, so the user cannot toggle them in
        ' the grid; only code can set their values.
        Dim CheckCol As New DataGridViewCheckBoxColumn
        CheckCol.Name = "CheckColumn"
        CheckCol.HeaderText = CheckCol.Name
        CheckCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.Width = 24
        CheckCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CheckCol.Resizable = DataGridViewTriState.False
        CheckCol.ReadOnly = True
        Me.dgvDateSchedule.Columns.Add(CheckCol)

        CheckCol = New DataGridViewCheckBoxColumn
        CheckCol.Name = "DiaryColumn"
        CheckCol.HeaderText = CheckCol.Name
        CheckCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.Width = 24
        CheckCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CheckCol.Resizable = DataGridViewTriState.False
        CheckCol.ReadOnly = True
        Me.dgvDateSchedule.Columns.Add(CheckCol)

        ' 時刻行
        Col = New DataGridViewTextBoxColumn
        Col.Name = "TimeColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Col.ReadOnly = True
        Me.dgvTimeSchedule.Columns.Add(Col)

        ' スケジュール行
        Col = New DataGridViewTextBoxColumn
        Col.Name = "ScheduleColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.ReadOnly = False
        Me.dgvTimeSchedule.Columns.Add(Col)

        ' タグ行
        Col = New DataGridViewTextBoxColumn
        ' A hidden, read-only column, so it can carry data for each memo row without being shown
        ' or edited.
        Col.Name = "IndexColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col.Width = 24
        Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Col.ReadOnly = True
        Col.Visible = False
        Me.dgvMemo.Columns.Add(Col)

        ' ToDoチェック行
        CheckCol = New DataGridViewCheckBoxColumn
        CheckCol.Name = "TodoCheckColumn"
        CheckCol.HeaderText = CheckCol.Name
        CheckCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        CheckCol.Width = 24
        CheckCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        CheckCol.Resizable = DataGridViewTriState.False
        Me.dgvMemo.Columns.Add(CheckCol)

        ' A DataGridViewDateTimePickerColumn; it stays editable, unlike the other fixed-width
        ' columns.
        Dim LimitCol As New DataGridViewDateTimePickerColumn
        LimitCol.Name = "LimitColumn"
        LimitCol.HeaderText = LimitCol.Name
        LimitCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        LimitCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        LimitCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        LimitCol.ReadOnly = False
        Me.dgvMemo.Columns.Add(LimitCol)

        ' メモ行
        Col = New DataGridViewTextBoxColumn
        Col.Name = "MemoColumn1"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.ReadOnly = False
        Me.dgvMemo.Columns.Add(Col)

        Col = New DataGridViewTextBoxColumn
        Col.Name = "MemoColumn2"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.ReadOnly = False
        Me.dgvMemo.Columns.Add(Col)

        ' アイコン行
        Dim IconCol As New DataGridViewIconColumn
        IconCol.Name = "IconColumn"
        IconCol.HeaderText = IconCol.Name
        IconCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        IconCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        IconCol.Width = 24
        IconCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        IconCol.Resizable = DataGridViewTriState.False
        Me.dgvMemo.Columns.Add(IconCol)

        ' 完了行
        Col = New DataGridViewTextBoxColumn
        ' Hidden and read-only, so it holds per-row data that the user neither sees nor edits.
        Col.Name = "FinishColumn"
        Col.HeaderText = Col.Name
        Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col.ReadOnly = True
        Col.Visible = False
        Me.dgvMemo.Columns.Add(Col)

    End Sub

#End Region

#Region "フォームイベント"

    Private Sub dlgMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '画面トップ
        Me.Top = -1

        '最低幅設定
        Me.MinimumSize = New Size(MINIMIZED_WIDTH, 0)

        '初期表示処理
        AppInitialized()

        ' 起動時の日付クリア処理
        AddHandler tmIdle.Tick, AddressOf tmIdle_Tick
        AddHandler tmAlarm.Tick, AddressOf tmAlarm_Tick

        ' バックアップ
        AddHandler tmBackup.Tick, AddressOf tmBackup_Tick
        ' Backs up right away when the last backup is older than BackupSpan days; for example, a
        ' span of 7 and a last backup 8 days ago gives a past date, so BackupProcess runs.
        ' tmBackup then ticks every 3,600,000 ms, which is one hour.
        If Settings.Instance.BackupDate.AddDays(Settings.Instance.BackupSpan) < Now() Then
            'バックアップ処理
            BackupProcess()
        End If
        tmBackup.Interval = 3600000
        tmBackup.Start()

        '通知アイコンインスタンス生成
        MainModule.Notice = New NotifyIcon

        '通知アイコン設定
        Notice.Icon = My.Resources.NoticeIcon
        ' MainModule.Notice was just assigned above, and these lines configure that same shared
        ' instance through the unqualified name.
        Notice.Text = My.Application.Info.ProductName
        Notice.ContextMenuStrip = cmsNotice
        Notice.Visible = True

        ' 通知クリック
        AddHandler Notice.MouseClick, AddressOf Notice_MouseClick

    End Sub

    Private Sub dlgMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim LicenceKey As dlgLicenceKey

        ' 認証チェック
        If Not KeyModule.KeyCheck("U") Then
            LicenceKey = New dlgLicenceKey
            If LicenceKey.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
            End If
            LicenceKey.Dispose()
        End If

        ' 起動時今日ボタンクリック
        If Settings.Instance.StartupDayCount Then
            tsbtnDayCount.PerformClick()
        End If

    End Sub

    Private Sub dlgMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        '終了処理実行フラグオン
        ChangeFlag = True

        '編集中の場合、編集を確定
        If dgvDateSchedule.EditingControl IsNot Nothing Then
            ' EndEdit pushes any text still in an editing control into its cell, so WriteDiary
            ' below saves the latest edits in all three grids.
            dgvDateSchedule.EndEdit()
        End If

        '編集中の場合、編集を確定
        If dgvTimeSchedule.EditingControl IsNot Nothing Then
            dgvTimeSchedule.EndEdit()
        End If

        '編集中の場合、編集を確定
        If dgvMemo.EditingControl IsNot Nothing Then
            dgvMemo.EndEdit()
        End If

        'メモ内容をファイルに書き込み
        WriteDiary()

        'フォームオーナー取得
        Dim mainForm As frmMain = CType(Me.Owner, frmMain)

        'フォームは ShowDialog から戻った frmMain が破棄する（Mono は閉じた直後にハンドルを参照する）

        'メインフォームを閉じる
        mainForm.Close()

    End Sub

    Private Sub dlgMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' When ShowWay is 0 and a Region is set, activation is passed to the window titled
        ' "Program Manager" instead of showing this form; for any other ShowWay, activating the
        ' form shows it.
        If Settings.Instance.ShowWay = 0 Then
            If Me.Region IsNot Nothing Then
                AppActivate("Program Manager")
            End If
        Else
            'フォーム表示
            SetFormShowPosition()
        End If
    End Sub

    Private Sub dlgMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

        ' Resets the cursor so a resize cursor shown over the edge is not kept after focus moves
        ' away.
        Me.Cursor = Cursors.Default

        If Settings.Instance.AppHide Then
            ' フォーム隠蔽
            SetFormHidePosition()

        End If

    End Sub

    'MouseEnter処理
    Private Sub Form_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInfo1.MouseEnter, tsInfo2.MouseEnter, Me.MouseEnter, txtDiary.MouseEnter, scView2.MouseEnter, scView1.MouseEnter, tlpMemo.MouseEnter, dgvTimeSchedule.MouseEnter, dgvMemo.MouseEnter, dgvDateSchedule.MouseEnter

        'フォーム状態によってカーソル形状を設定
        If Me.Region Is Nothing And sender Is Me And CheckSizeChangeAreaContain() Then
            ' The resize cursor appears only when the pointer is on the form itself (not a child
            ' control), Region is Nothing and CheckSizeChangeAreaContain is true;
            ' dlgMain_MouseDown uses this cursor to decide whether a drag starts. Because And does
            ' not short-circuit, CheckSizeChangeAreaContain is called on every enter.
            Me.Cursor = Cursors.SizeWE
        Else
            Me.Cursor = Cursors.Default
        End If

        '画面アクティブ中かどうか
        If Me.Region Is Nothing Then
            Exit Sub
        End If

        ' The delayed show goes ahead only if a Region is set, AppHide is on and ShowWay is not 1.
        If Settings.Instance.AppHide = False Or Settings.Instance.ShowWay = 1 Then
            Exit Sub
        End If

        If Settings.Instance.ShowIdleTime = 0 Then

            ' 待機時間に０が設定されている場合、即時表示
            SetFormShowPosition()
        Else

            'フォーム組込み用タイマーオン
            tmIdle.Start()
        End If

    End Sub

    Private Sub Form_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInfo1.MouseLeave, tsInfo2.MouseLeave, Me.MouseLeave, txtDiary.MouseLeave, scView2.MouseLeave, scView1.MouseLeave, tlpMemo.MouseLeave, dgvTimeSchedule.MouseLeave, dgvMemo.MouseLeave, dgvDateSchedule.MouseLeave

        '組込みタイマー停止
        tmIdle.Stop()

        ' While this form holds focus it is not hidden on leave; dlgMain_Deactivate hides it once
        ' focus moves away.
        If ActiveForm Is Me Then
            Exit Sub
        End If

        If Settings.Instance.AppHide = False Then
            Exit Sub
        End If

        ' フォーム隠蔽
        If Not SetFormHidePosition() Then
            Exit Sub
        End If

        ' The cursor is reset only when SetFormHidePosition returns True.
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub dlgMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' 左ボタン以外は終了
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        '底辺サイズ変更中ではない時
        If Me.Cursor <> Cursors.SizeWE Then
            ' A resize drag starts only with the left button and only when MouseEnter or MouseMove
            ' has already set the SizeWE cursor, so a press away from the edge does nothing.
            Exit Sub
        End If

        '移動フラグオン
        DragFlag = True

    End Sub

    Private Sub dlgMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        '移動中ではない場合、終了
        If DragFlag = False Then
            ' Mono sends no hit test for the edge, nor MouseEnter from a control; the cursor is set here.
            If IsMono Then Me.Cursor = If(Me.Region Is Nothing AndAlso CheckSizeChangeAreaContain(), Cursors.SizeWE, Cursors.Default)
            Exit Sub
        End If

        ' With an even AppPlace the width is measured from the right edge of the combined screens:
        ' a total width of 1920 with the pointer at x = 1500 gives 420. With an odd AppPlace it is
        ' the pointer's screen x plus one: x = 300 gives 301. SetFormShowPosition then places the
        ' form for its new width.
        If Settings.Instance.AppPlace Mod 2 = 0 Then
            '横幅設定
            Me.Width = GetAllScreenWidth() - Me.PointToScreen(e.Location).X
        Else
            '横幅設定
            Me.Width = Me.PointToScreen(e.Location).X + 1
        End If
        ' Mono does not hold the form to its MinimumSize.
        If IsMono Then Me.Width = Math.Max(Me.Width, Me.MinimumSize.Width)

        ' フォーム表示
        SetFormShowPosition()

    End Sub

    Private Sub dlgMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        '移動中ではない場合、終了
        If DragFlag = False Then
            Exit Sub
        End If

        '移動フラグオフ
        DragFlag = False

        'サイズ設定保存
        Settings.Instance.FormWidth = Me.Width
        ' The width is saved only when the drag ends, not on each move.
        Settings.SaveToBinaryFile()

    End Sub

    ''' <summary>
    ''' Only file-drop data gets the Copy effect; any other data keeps the default effect, so the
    ''' grid refuses it.
    ''' </summary>
    Private Sub dgvMemo_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvMemo.DragEnter
        'ドラッグされたものを、FileDropと互換性があるか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'FileDropと互換性がある場合
            'ドラッグ＆ドロップ操作による、ファイルかフォルダのコピーとする
            e.Effect = DragDropEffects.Copy

        End If

    End Sub

    Private Sub dgvMemo_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvMemo.DragDrop

        ' The form is activated first so that it takes focus before the edit runs.
        Activate()

        'マウスの位置をクライアント座標に変換
        Dim p As Point = dgvMemo.PointToClient(Cursor.Position)
        'インデックスを取得
        Dim htInfo As DataGridView.HitTestInfo = dgvMemo.HitTest(p.X, p.Y)

        ' エリア外だった場合
        If htInfo.RowIndex < 0 Or htInfo.ColumnIndex < 0 Then
            ' A drop on a header or empty space gives a negative row or column index and is
            ' ignored.
            Exit Sub
        End If

        'クリック場所によってセル移動
        dgvMemo.CurrentCell = dgvMemo.Rows(htInfo.RowIndex).Cells(htInfo.ColumnIndex)

        ' All dropped paths are joined with "|"; dropping files "a" and "b" gives "a|b".
        strAddPath = ""
        For Each path As String In e.Data.GetData(DataFormats.FileDrop)
            If strAddPath <> "" Then
                strAddPath = strAddPath & "|"
            End If

            strAddPath = strAddPath & path
        Next

        ' The edit handler runs while strAddPath is filled. It is cleared afterwards so a later
        ' edit opened from the menu sees no paths. The edit acts on the grid in the menu's Tag,
        ' which CellEnter does not set when the dropped-on cell was already current.
        cmsMenu.Tag = dgvMemo
        cmsEdit.PerformClick()

        strAddPath = ""
    End Sub

    ''' <summary>
    ''' Dragging files over the form only shows it; no drop effect is set here, so dgvMemo's
    ''' handlers are what accept the drop.
    ''' </summary>
    Private Sub dlgMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        'ドラッグされたものを、FileDropと互換性があるか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'FileDropと互換性がある場合
            'ドラッグ＆ドロップ操作による、ファイルかフォルダのコピーとする

            'フォーム表示
            SetFormShowPosition()
        End If
    End Sub

    Private Sub dlgMain_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DragLeave

        ' Unlike Form_MouseLeave, AppHide and whether this form is active are not checked before
        ' hiding.
        tmIdle.Stop()

        ' フォーム隠蔽
        If Not SetFormHidePosition() Then
            Exit Sub
        End If

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' The year, month and week buttons all share one pattern. The current row's Tag is put in
    ''' front of its DateColumn text, with the "(祝)" marker removed, to form a date string that is
    ''' parsed and shifted. GetFirstDisplayedScrollingRowIndex gets -1 for backward moves and 1 for
    ''' forward ones. The current cell is then set to the new first row shown, so the selection
    ''' follows the scroll. A current row must exist, or CurrentRow.Index throws.
    ''' </summary>
    Private Sub tsbtnPrevYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrevYear.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddYears(-1)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, -1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    Private Sub tsbtnPrevMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrevMonth.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        ' AddMonths clamps to the end of the target month, so the 31st of a month moves to the
        ' last day of a shorter month.
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddMonths(-1)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, -1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    Private Sub tsbtnPrevWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrevWeek.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddDays(-7)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, -1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    Private Sub tsbtnToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnToday.Click

        dgvDateSchedule.Select()
        Dim StartIndex As Integer
        Dim strToday As String = Format(Now, "yyyy年MM月dd日")
        ' Assumes one row for each consecutive day, so today's offset in days from the first row
        ' is its likely row index; for example, a first row 10 days before today gives StartIndex
        ' 10. The loop checks from that row onward.
        StartIndex = CInt(DateDiff(DateInterval.Day, DateTime.Parse(dgvDateSchedule.Rows(0).Tag & Convert.ToString(dgvDateSchedule.Rows(0).Cells("DateColumn").Value).Replace("(祝)", "")), DateTime.Parse(strToday)))

        Dim i As Integer
        Dim strDate As String
        For i = StartIndex To dgvDateSchedule.Rows.Count - 1
            ' The DateColumn text is cut at "(" to drop any parenthesised suffix, and the Tag is
            ' put in front, so that it can match the "yyyy年MM月dd日" form of strToday. If no row
            ' matches, nothing is scrolled or selected.
            strDate = Convert.ToString(dgvDateSchedule.Rows(i).Cells("DateColumn").Value).Split("("c)(0)
            If (dgvDateSchedule.Rows(i).Tag & strDate) = strToday Then
                dgvDateSchedule.FirstDisplayedScrollingRowIndex = i
                dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(i).Cells("DateColumn")
                Exit Sub
            End If
        Next

    End Sub

    Private Sub tsbtnNextWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNextWeek.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddDays(7)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, 1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    Private Sub tsbtnNextMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNextMonth.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddMonths(1)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, 1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    Private Sub tsbtnNextYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNextYear.Click
        dgvDateSchedule.Select()
        Dim TargetDate As DateTime
        Dim SelectRow As DataGridViewRow = dgvDateSchedule.Rows(dgvDateSchedule.CurrentRow.Index)
        TargetDate = DateTime.Parse(SelectRow.Tag & Convert.ToString(SelectRow.Cells("DateColumn").Value).Replace("(祝)", "")).AddYears(1)
        dgvDateSchedule.FirstDisplayedScrollingRowIndex = GetFirstDisplayedScrollingRowIndex(TargetDate, 1)
        dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(dgvDateSchedule.FirstDisplayedScrollingRowIndex).Cells("DateColumn")
    End Sub

    ''' <summary>
    ''' After OK, scView1 is hidden while AppInitialized rebuilds the view with the new settings,
    ''' then shown again. The startup setting is applied last.
    ''' </summary>
    Private Sub tsbtnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSetup.Click
        '環境設定画面設定
        Dim SetupDialog As New dlgSetup

        '環境設定画面表示
        If SetupDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            ' キャンセル時終了
            Exit Sub
        End If

        ' フォームを非表示
        Me.scView1.Visible = False

        '初期表示処理
        AppInitialized()

        ' フォームを再表示
        Me.scView1.Visible = True

        ' スタートアップの設定
        MainModule.SetStartup()

    End Sub

    ''' <summary>
    ''' The pin flips AppHide and saves it at once. Pin2 marks auto-hide on and Pin1 marks it off.
    ''' </summary>
    Private Sub tsbtnPin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPin.Click

        ' ピン反転
        Settings.Instance.AppHide = Not Settings.Instance.AppHide

        ' 設定の保存
        Settings.SaveToBinaryFile()

        ' アイコン設定
        If Settings.Instance.AppHide Then
            tsbtnPin.Image = My.Resources.Pin2
        Else
            tsbtnPin.Image = My.Resources.Pin1
        End If
    End Sub

#End Region


End Class
