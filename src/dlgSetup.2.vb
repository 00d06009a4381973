' Runs a settings dialog. The constructor resets its flags, lets the designer build the controls,
' then adds fixed text columns to three grids (limit days with colours, repeating schedules,
' alarms) and blocks users from adding, deleting or resizing rows. Load hands off to
' DialogInitialized, which runs after the columns exist. OK copies each control's state into
' Settings.Instance, calls the schedule and alarm writers, writes the holiday file when ImportFlag
' is set, saves the settings and closes. Column names given here are the keys btnOK_Click reads
' cells by, so both must change together. Closing the form in any way disposes it.
Partial Public Class dlgSetup
    Inherits System.Windows.Forms.Form

    Public Sub New()

        Dim column As DataGridViewTextBoxColumn

        ' The flags get their starting values before InitializeComponent runs. ImportFlag is later
        ' the only gate for writing Holiday.dat in btnOK_Click.
        ImportFlag = False

        TermFlag = False
        ResetFlag = False

        RestoreFlag = False

        InitializedFlag = True

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '// 表示背景色

        Me.dgvLimit.AllowUserToAddRows = False
        ' Users cannot add or delete rows, so the rows placed by code fix the row count.
        ' btnOK_Click uses each row index directly into LimitDay and LimitColor.
        Me.dgvLimit.AllowUserToDeleteRows = False
        Me.dgvLimit.AllowUserToResizeRows = False

        Me.dgvLimit.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        Me.dgvLimit.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        Me.dgvLimit.ShowEditingIcon = False

        ' The selection is drawn black on white, so a selected row here looks like an unselected
        ' one. The other two grids use the saved selection colour instead.
        Me.dgvLimit.DefaultCellStyle.SelectionForeColor = Color.Black
        Me.dgvLimit.DefaultCellStyle.SelectionBackColor = Color.White

        ' This is the grid's only editable column. btnOK_Click reads it with CInt, so an empty
        ' cell is saved as 0 and non-numeric text throws.
        column = New DataGridViewTextBoxColumn
        With column
            .Name = "LimitDayColumn1"
            .HeaderText = "期限"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 40
            .Resizable = DataGridViewTriState.[False]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvLimit.Columns.Add(column)
        End With

        ' This is a read-only label column with no header text. Its 50-pixel width together with
        ' the 40 above is what the fill column must leave room for.
        column = New DataGridViewTextBoxColumn
        With column
            .Name = "LimitDayColumn2"
            .HeaderText = ""
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 50
            .Resizable = DataGridViewTriState.[False]
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvLimit.Columns.Add(column)
        End With

        ' btnOK_Click reads this text back through Color.FromName. An unrecognised name does not
        ' throw but gives a colour that is not a known colour.
        column = New DataGridViewTextBoxColumn
        With column
            .Name = "ColorColumn"
            .HeaderText = "表示背景色"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Resizable = DataGridViewTriState.[False]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            .ReadOnly = True
            ' AutoSizeMode is set twice, and this later Fill wins. On a 300-pixel-wide client
            ' area, for example, this column takes what remains after 40 + 50 pixels and the row
            ' header.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.dgvLimit.Columns.Add(column)
        End With

        '// 繰り返しスケジュール　設定

        Me.dgvRegularSchedule.AllowUserToAddRows = False
        Me.dgvRegularSchedule.AllowUserToDeleteRows = False
        Me.dgvRegularSchedule.AllowUserToResizeRows = False

        Me.dgvRegularSchedule.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        Me.dgvRegularSchedule.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        Me.dgvRegularSchedule.ShowEditingIcon = False

        ' Whole rows are selected, so a click anywhere in a row selects that entire schedule
        ' entry.
        Me.dgvRegularSchedule.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' These colours are read once, when the dialog is built. They reflect the settings as
        ' loaded, not a SelectionColor change made in this dialog before OK.
        Me.dgvRegularSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
        Me.dgvRegularSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

        ' Unlike the dgvLimit columns, these columns may be resized by the user. They start at 80
        ' and 180 pixels.
        column = New DataGridViewTextBoxColumn
        With column
            .Name = "RegularScheduleDateColumn"
            .HeaderText = "日付"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 80
            .Resizable = DataGridViewTriState.[True]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvRegularSchedule.Columns.Add(column)
        End With

        column = New DataGridViewTextBoxColumn
        With column
            .Name = "RegularScheduleNameColumn"
            .HeaderText = "スケジュール名"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 180
            .Resizable = DataGridViewTriState.[True]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvRegularSchedule.Columns.Add(column)
        End With

        '// アラーム設定

        Me.dgvAlarm.AllowUserToAddRows = False
        Me.dgvAlarm.AllowUserToDeleteRows = False
        Me.dgvAlarm.AllowUserToResizeRows = False

        Me.dgvAlarm.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        Me.dgvAlarm.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        Me.dgvAlarm.ShowEditingIcon = False

        Me.dgvAlarm.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Me.dgvAlarm.DefaultCellStyle.SelectionForeColor = GetForeColor()
        Me.dgvAlarm.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

        ' The alarm grid gets three columns: date, time and display text. Each is resizable and
        ' unsortable, so rows stay in the order the code adds them.
        column = New DataGridViewTextBoxColumn
        With column
            .Name = "AlarmDateColumn"
            .HeaderText = "日付"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 80
            .Resizable = DataGridViewTriState.[True]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvAlarm.Columns.Add(column)
        End With

        column = New DataGridViewTextBoxColumn
        With column
            .Name = "AlarmTimeColumn"
            .HeaderText = "時間"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 80
            .Resizable = DataGridViewTriState.[True]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvAlarm.Columns.Add(column)
        End With

        column = New DataGridViewTextBoxColumn
        With column
            .Name = "AlarmTitleColumn"
            .HeaderText = "表示文字列"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 180
            .Resizable = DataGridViewTriState.[True]
            .SortMode = DataGridViewColumnSortMode.NotSortable ' ソート禁止
            Me.dgvAlarm.Columns.Add(column)
        End With

    End Sub

    ''' <summary>
    ''' The grids already have their columns at this point, so DialogInitialized can fill rows by
    ''' column name.
    ''' </summary>
    Private Sub dlgSetup_Load(sender As Object, e As EventArgs) Handles Me.Load

        DialogInitialized()

    End Sub

    Private Sub dlgSetup_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Disposing on FormClosed means this instance cannot be shown again. Callers must create a
        ' new dlgSetup each time.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Every setting is assigned first and the file is saved only once, at the end. Cancelling the
    ''' dialog therefore never reaches SaveToBinaryFile.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim i As Integer
        Dim strBuff As String
        Dim row1 As DataGridViewRow

        '// 基本タブ

        Settings.Instance.StartupFlag = Me.chkStartupFlag.Checked 'スタートアップ起動
        Settings.Instance.InputMode = chkInputMode.Checked 'Alt＋Shift＋Zで入力切替えチェック
        Settings.Instance.ToolbarDock = cbToolbarDock.SelectedIndex
        ' The colour is rebuilt from the combo box's visible text, so the items must be colour
        ' names Color.FromName recognises.
        Settings.Instance.SelectionColor = Color.FromName(cbSelectionColor.Text)

        '// 表示

        Settings.Instance.FormOpacity = Convert.ToInt32(udOpacity.Value)

        Settings.Instance.BackupSpan = Convert.ToInt32(udBackup.Value)

        ' Two combo indexes are packed into one number. Hide index 1 with place index 1 gives 1 *
        ' 2 + 1 = 3. The packing only stays unambiguous while the cbAppPlace index is 0 or 1.
        Settings.Instance.AppPlace = cbAppHide.SelectedIndex * 2 + cbAppPlace.SelectedIndex
        Settings.Instance.TopMost = chkTopMost.Checked
        Settings.Instance.AppHide = chkAppHide.Checked

        Settings.Instance.FormStickOut = Convert.ToInt32(udFormStickOut.Value)

        ' rbShowWay2 maps to 1. Any other choice, including no radio checked, maps to 0.
        Settings.Instance.ShowWay = If(rbShowWay2.Checked, 1, 0)

        Settings.Instance.ShowIdleTime = udShowIdelTime.Value

        Settings.Instance.HideColor = Color.FromName(cbHideColor.Text)

        '//スケジュール タブ

        SetRegularSchedule()
        ' SetRegularSchedule is called before WriteRegularSchedule, and both run before the
        ' remaining schedule settings are copied.
        WriteRegularSchedule()

        ' AddStyle is stored as 1 or 2, not 0 or 1. Code reading it must expect that range.
        Settings.Instance.AddStyle = If(Me.rbAddStyle1.Checked, 1, 2)
        Settings.Instance.ShowDialog = chkShowDialog.Checked

        ' WeekdayColor is a member of this dialog, set elsewhere, and is copied as it stands when
        ' OK is pressed.
        Settings.Instance.WeekdayColor = WeekdayColor

        Settings.Instance.ViewTerm1 = Convert.ToInt32(udViewTerm1.Value)
        Settings.Instance.ViewTerm2 = Convert.ToInt32(udViewTerm2.Value)

        Settings.Instance.AutoSelect = Me.chkAutoSelect.Checked 'スケジュール開始時、当日自動選択
        Settings.Instance.MonthlyLine = chkMonthlyLine.Checked
        Settings.Instance.TimeScheduleVisible = chkTimeScheduleVisible.Checked

        Settings.Instance.ViewTime1 = Convert.ToInt32(udViewTime1.Value)
        Settings.Instance.ViewTime2 = Convert.ToInt32(udViewTime2.Value)
        Settings.Instance.ViewTimeIndex = cbViewTime.SelectedIndex
        Settings.Instance.TimeCheckVisible = chkTimeCheckVisible.Checked
        Settings.Instance.MemoVisible = chkMemoVisible.Checked
        Settings.Instance.MultiColumns = chkMultiColumns.Checked
        Settings.Instance.MemoRows = Convert.ToInt32(udMemoRows.Value)

        Settings.Instance.ShowTarget = chkShowTarget.Checked
        Settings.Instance.TodoMode = chkTodoMode.Checked

        For Each row1 In dgvLimit.Rows

            ' Row index i writes element i of both arrays. Each array needs at least as many
            ' elements as dgvLimit has rows.
            Settings.Instance.LimitDay(row1.Index) = CInt(row1.Cells("LimitDayColumn1").Value)
            Settings.Instance.LimitColor(row1.Index) = Color.FromName(CStr(row1.Cells("ColorColumn").Value))
        Next

        Settings.Instance.DiaryVisible = chkDiary.Checked
        Settings.Instance.DiaryCheckVisible = chkDiaryCheckVisible.Checked

        '// 休日

        If ImportFlag Then

            ' Each holiday entry is followed by CRLF, so the file ends with a line break. Entries
            ' "A" and "B" become "A" CRLF "B" CRLF. WriteAllText replaces any existing Holiday.dat
            ' in strPath.
            strBuff = ""
            For i = 0 To strHoliday.Length - 1
                strBuff = strBuff & strHoliday(i) & vbCrLf
            Next
            System.IO.File.WriteAllText(IO.Path.Combine(strPath, "Holiday.dat"), strBuff)

        End If

        '// 和暦　表示
        If rbJapaneseLunisolarVisible1.Checked Then
            ' The three radio buttons map to 0, 1 and 2. The last value is chosen whenever neither
            ' of the first two is checked.
            Settings.Instance.JapaneseLunisolarVisible = 0
        ElseIf rbJapaneseLunisolarVisible2.Checked Then
            Settings.Instance.JapaneseLunisolarVisible = 1
        Else
            Settings.Instance.JapaneseLunisolarVisible = 2
        End If
        Settings.Instance.JapaneseLunisolarColor = JapaneseLunisolarColor

        '// アラーム

        WriteAlarm()

        ' The alarm-file flag and path are stored as entered; the path is not checked here.
        Settings.Instance.AlarmFileFlag = chkAlarmFile.Checked
        Settings.Instance.AlarmFilePath = txtAlarmFile.Text

        '// その他

        Settings.Instance.ViewStyle = cbViewStyle.SelectedIndex
        Settings.Instance.StartupDayCount = chkStartupDayCount.Checked
        ' StartDate takes whatever GetDate returns at the moment OK is pressed.
        Settings.Instance.StartDate = GetDate()

        Settings.Instance.FrontText = txtFront.Text
        Settings.Instance.BackText = txtBack.Text

        Settings.Instance.WindowTitle = Me.txtWindowTitle.Text
        Settings.Instance.WindowTitleFlag = Me.chkWindowTitle.Checked

        Settings.Instance.FirstDayCount = Me.chkFirstDayCount.Checked
        Settings.Instance.MinusCount = Me.chkMinusCount.Checked

        ' List position i maps to StringColor(i), and each item's text is parsed as a colour name.
        ' The array must be at least as long as the list.
        For i = 0 To Me.lbStringColor.Items.Count - 1
            Settings.Instance.StringColor(i) = Color.FromName(CStr(Me.lbStringColor.Items(i)))
        Next
        Settings.Instance.PrintTerm = Convert.ToInt32(Me.udPrint1.Value)
        Settings.Instance.PrintViewMonth = Convert.ToInt32(Me.udPrint2.Value)

        ' If saving throws, DialogResult is never set and Close is not reached, so the dialog
        ' stays open. The in-memory Settings values have already been changed by then.
        Settings.SaveToBinaryFile()

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
