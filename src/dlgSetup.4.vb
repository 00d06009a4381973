' Manages the setup dialog's regular-schedule, holiday, lunisolar-display and alarm pages. Regular
' schedules load from RegularSchedule.dat into dgvRegularSchedule, where RegularScheduleCount
' marks which rows came from the file and which were added. SetRegularSchedule rewrites
' Schedule.dat from the grid: hidden rows remove their current and future entries, while added
' rows and rows tagged "Edit" insert entries across the viewing window. WriteRegularSchedule saves
' the visible rows back. Holidays come from Holiday.dat or an imported file through strHoliday and
' ImportFlag, and the two lunisolar combos share the JapaneseLunisolarColor working copy. Both
' grids validate edits on CellValidating and, under Mono, pass a parsed value from CellValidated
' to CellEndEdit through MonoParsedValue.
Imports System.IO

Partial Public Class dlgSetup
    Inherits System.Windows.Forms.Form



#Region "定例スケジュール設定"

    '定例スケジュールグリッドのセル編集が終了した場合の処理
    Private Sub dgvRegularSchedule_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvRegularSchedule.CellValidating

        'セル内のデータが変更されていなければ終了
        If Convert.ToString(e.FormattedValue) = Convert.ToString(dgvRegularSchedule(e.ColumnIndex, e.RowIndex).Value) Then
            ' Unchanged text skips every check, so values loaded from RegularSchedule.dat are only
            ' validated once the user changes them.
            Exit Sub
        End If

        '定例スケジュールの日付が変更された場合
        If e.ColumnIndex = dgvRegularSchedule.Columns("RegularScheduleDateColumn").Index Then

            Dim strDate As String

            '全角文字を半角に変換
            strDate = StrConv(e.FormattedValue.ToString, vbNarrow, 0)

            '入力形式により場合分け
            '1.「土曜日」形式の場合
            If strDate.Length = 3 And System.Text.RegularExpressions.Regex.IsMatch(strDate, "[日月火水木金土]曜日") Then
                Exit Sub
            End If

            '2.「第2火曜日」形式の場合
            If strDate.Length = 5 And System.Text.RegularExpressions.Regex.IsMatch(strDate, "第[1-5][日月火水木金土]曜日") Then
                Exit Sub
            End If

            '3.「3日」、「12月6日」形式の場合
            If (strDate.Contains("日") And IsDate("2000年1月" & strDate) = True) Or _
               (strDate.Contains("月") And strDate.Contains("日") And IsDate("2000年" & strDate) = True) Then
                Exit Sub
            End If

            '規定の形式でない場合エラーとしセル編集は中断される
            MessageBox.Show("日付に入力された形式が正しくありません。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cancelling keeps the cell in edit mode with the rejected text, so the user must
            ' correct it or abandon the edit.
            e.Cancel = True

            Exit Sub
        End If

        'スケジュール名の場合
        If e.ColumnIndex = dgvRegularSchedule.Columns("RegularScheduleNameColumn").Index Then

            'スケジュール名（前後のスペースを除いた文字列）が空文字の場合エラーとしセル編集は中断される
            If e.FormattedValue.ToString.Trim = "" Then
                ' Whitespace-only names count as empty here.
                MessageBox.Show("スケジュール名を入力してください。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True

                Exit Sub
            End If

        End If

    End Sub

    '定例スケジュールグリッドのセル編集を開始した場合の処理
    Private Sub dgvRegularSchedule_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvRegularSchedule.CellBeginEdit

        ' Only the edited cell's own style changes, and the CellEndEdit handler sets it back to
        ' white.
        dgvRegularSchedule.CurrentCell.Style.BackColor = Settings.Instance.SelectionColor
    End Sub

    '定例スケジュールグリッドのセル編集が終了した場合の処理
    Private Sub dgvRegularSchedule_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegularSchedule.CellEndEdit

        dgvRegularSchedule.CurrentCell.Style.BackColor = Color.White
    End Sub

    '定例スケジュール追加ボタンをクリックした場合の処理
    Private Sub btnRegularScheduleAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegularScheduleAdd.Click

        ' The new row's date uses the zero-padded MM月dd日 form, the same shape dgvAlarm_CellParsing
        ' produces for alarm dates.
        dgvRegularSchedule.Rows.Add(Now.ToString("MM月dd日"), "新しいスケジュール")
        ' This moves to the appended row while keeping the current column. It reads CurrentCell,
        ' so a cell must already be current.
        dgvRegularSchedule.CurrentCell = dgvRegularSchedule.Rows(dgvRegularSchedule.Rows.Count - 1).Cells(dgvRegularSchedule.CurrentCell.ColumnIndex)

        '日付欄のヘルプを表示
        dgvRegularSchedule.CurrentRow.Cells("RegularScheduleDateColumn").ToolTipText = REGULARSCHEDULE_TOOLTIP

        'ユーザーに通知（ダイアログ）
        MessageBox.Show("定例スケジュールを追加しました。本日以降のスケジュールに関してこの予定は反映されます。", "追加", MessageBoxButtons.OK)
    End Sub

    '定例スケジュール削除ボタンをクリックした場合の処理
    Private Sub btnRegularScheduleDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegularScheduleDelete.Click

        If dgvRegularSchedule.CurrentRow Is Nothing Then
            MessageBox.Show("削除する定例スケジュールを選択してください。", "選択エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Rows at index RegularScheduleCount or above were added this session and are not in the
        ' file, so they are removed outright. Loaded rows are hidden instead, which lets
        ' SetRegularSchedule still find them and delete their Schedule.dat entries. It also keeps
        ' every loaded row below RegularScheduleCount. For example, with three loaded rows, index
        ' 3 is removed and index 1 is hidden.
        If dgvRegularSchedule.CurrentRow.Index > RegularScheduleCount - 1 Then
            dgvRegularSchedule.Rows.Remove(dgvRegularSchedule.CurrentRow)
        Else

            'ユーザーに通知（ダイアログ）
            If MessageBox.Show("定例スケジュール " & dgvRegularSchedule.CurrentRow.Cells("RegularScheduleNameColumn").Value & " を削除してもよろしいですか？" & vbCrLf & "この場合、本日以降の対象スケジュールを同時に削除します。", _
                                "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub

            '非表示にする
            dgvRegularSchedule.CurrentRow.Visible = False
        End If

        ' The first visible row becomes current at column 0, so the selection leaves the hidden
        ' row. If no row is visible, the current cell is left as it was.
        For Each gdr As DataGridViewRow In dgvRegularSchedule.Rows
            If gdr.Visible = True Then
                dgvRegularSchedule.CurrentCell = gdr.Cells(0)
                Exit For
            End If
        Next

    End Sub

    '定例スケジュールを読み込む
    Private Sub SettpRegularSchedule()
        Dim strRegularSchedule() As String
        dgvRegularSchedule.Rows.Clear()
        strRegularSchedule = File.ReadAllLines(Path.Combine(strPath, "RegularSchedule.dat"))
        If strRegularSchedule.Length <> 0 Then
            ' Rows.Add with a count rejects values below 1, hence the guard. The rows are created
            ' blank and filled in below.
            dgvRegularSchedule.Rows.Add(strRegularSchedule.Length)
        End If
        For i As Integer = 0 To strRegularSchedule.Length - 1
            ' Each line must contain a tab, with the date before it and the name after it. A line
            ' without a tab has no second field, and the index fails.
            dgvRegularSchedule.Rows(i).Cells("RegularScheduleDateColumn").Value = strRegularSchedule(i).Split(vbTab)(0)
            dgvRegularSchedule.Rows(i).Cells("RegularScheduleNameColumn").Value = strRegularSchedule(i).Split(vbTab)(1)
            '日付欄のヘルプを表示
            dgvRegularSchedule.Rows(i).Cells("RegularScheduleDateColumn").ToolTipText = REGULARSCHEDULE_TOOLTIP
        Next
        ' This count is the boundary between loaded and added rows that
        ' btnRegularScheduleDelete_Click and SetRegularSchedule both rely on.
        RegularScheduleCount = strRegularSchedule.Length
        'デフォルトの選択行スタイルを設定
        dgvRegularSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
        dgvRegularSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor
    End Sub

    '定例スケジュールを書き込む
    Private Sub WriteRegularSchedule()
        Dim strRegularSchedule As String = ""
        For Each gdr As DataGridViewRow In dgvRegularSchedule.Rows
            If gdr.Visible = False Then Continue For
            ' Hidden (deleted) rows are left out. Empty cells become empty fields because
            ' Convert.ToString turns Nothing into an empty string. The file is overwritten, not
            ' appended.
            strRegularSchedule += Convert.ToString(gdr.Cells("RegularScheduleDateColumn").Value) & vbTab & Convert.ToString(gdr.Cells("RegularScheduleNameColumn").Value) & vbCrLf
        Next
        File.WriteAllText(Path.Combine(strPath, "RegularSchedule.dat"), strRegularSchedule)
    End Sub

    '各々の定例スケジュールをすべて定例データに反映する
    Private Sub SetRegularSchedule()
        Dim strSchedule() As String                             '日付-スケジュールデータ
        Dim strBuf As String                                    '処理中の日付文字列
        Dim strDate As String                                   '日付
        Dim strName As String                                   'スケジュール名
        Dim dtToday As Date                                     '現在の日時
        Dim CheckDate As Date                                   '処理中の日付
        Dim dtStartDate, dtEndDate As Date                      '開始日付、終了日付
        Dim CheckCount, DayCount, DateCount As Integer          'ループカウンタ、日数
        Dim AddStyleFlag As Integer                             '予定追加時のスタイル判定フラグ

        ' Each processed row rereads and rewrites Schedule.dat, so changes made for earlier rows
        ' carry into later ones.
        For Each gdr As DataGridViewRow In dgvRegularSchedule.Rows
            strDate = CStr(gdr.Cells("RegularScheduleDateColumn").Value)    'データグリッドよりセル内データの取得
            strName = CStr(gdr.Cells("RegularScheduleNameColumn").Value)

            ' Now includes the time of day. The tests below compare against Now minus one day, so
            ' an entry dated today (parsed as midnight) counts as current, while one dated
            ' yesterday is skipped.
            dtToday = Now

            '定例スケジュールが削除された場合
            If gdr.Visible = False Then

                '現在日以降の削除対象定例スケジュールをすべて削除する
                '(2) 日付、スケジュール名格納後、現在スケジュールのスケジュール名が対象スケジュールのものであるかどうか
                '(3) 対象スケジュールを空文字にし、空文字でない行のみ書き込む
                '(4) 現在スケジュールが本日以降のものであった場合
                '(5)現在のスケジュールが最後のスケジュールでない場合、現在のスケジュールの次のスケジュールを見た場合
                '(6)次スケジュールに対し、同じ形式のスケジュールを追記

                strSchedule = File.ReadAllLines(Path.Combine(strPath, "Schedule.dat"))


                ' Element 0 carries the last non-empty date forward, so a date-less continuation
                ' line is judged under the date of the line above it.
                Dim strDateName(1) As String                                            '日付名
                For CheckCount = 0 To strSchedule.Length - 1
                    If strSchedule(CheckCount).Split(vbTab)(0) <> "" Then strDateName(0) = strSchedule(CheckCount).Split(vbTab)(0)
                    strDateName(1) = strSchedule(CheckCount).Split(vbTab)(1)
                    If Convert.ToDateTime(strDateName(0)) <= dtToday.AddDays(-1) Then Continue For   ' (4)
                    ' Lines with an empty name are never removed. CheckDateSchedule decides
                    ' whether a line belongs to this regular schedule.
                    If strDateName(1) <> "" AndAlso CheckDateSchedule(strDate, strName, strDateName) = True Then    '(2)
                        '日付を省略している場合
                        If CheckCount <> strSchedule.Length - 1 AndAlso _
                            strSchedule(CheckCount + 1).Split(vbTab)(0) = "" Then                   '(5)
                            ' Before a dated line is blanked, its date is moved onto a following
                            ' date-less line. A line "\tName2" becomes "<date>\tName2", so the
                            ' surviving entry keeps its date.
                            strSchedule(CheckCount + 1) = strSchedule(CheckCount).Split(vbTab)(0) _
                            & strSchedule(CheckCount + 1)                                           '(6)
                        End If
                        ' Blanking rather than removing keeps CheckCount aligned with the array.
                        ' Blanked lines are dropped when the file is rebuilt below.
                        strSchedule(CheckCount) = ""                                               '(3)
                    End If
                Next

                Dim strBuf2 As String = ""

                For CheckCount = 0 To strSchedule.Length - 1
                    ' A line that was already empty in the file is also dropped here.
                    If strSchedule(CheckCount) <> "" Then strBuf2 += strSchedule(CheckCount) & vbCrLf       '(3)
                Next
                File.WriteAllText(Path.Combine(strPath, "Schedule.dat"), strBuf2)

                ' A deleted row is never also processed as a new or edited row.
                Continue For

            End If

            '定例スケジュールが新規・編集された場合
            If gdr.Tag = "Edit" Or gdr.Index >= RegularScheduleCount Then

                Dim strSchedule2() As String                                            'スケジュールデータ
                strSchedule2 = File.ReadAllLines(Path.Combine(strPath, "Schedule.dat"))

                ' The window runs from udViewTerm1 years before now to udViewTerm2 years after.
                ' For example, values 1 and 2 give about three years of days, 1095 or 1096
                ' depending on leap days.
                dtStartDate = dtToday.AddYears(Convert.ToInt32(udViewTerm1.Value * -1))   '開始日付を計算
                dtEndDate = dtToday.AddYears(Convert.ToInt32(udViewTerm2.Value))          '終了日付を計算

                ' CheckCount is the read position in strSchedule2. It only moves forward, so each
                ' existing line is copied once as the days advance.
                CheckCount = 0

                DayCount = DateDiff(DateInterval.Day, dtStartDate, dtEndDate)       '開始日付から終了日付までの日数

                Dim outputSchedule As String = ""
                ' The loop stops one day before dtEndDate.
                For DateCount = 0 To DayCount - 1
                    CheckDate = dtStartDate.AddDays(DateCount)
                    ' This zero-padded form sorts as text in date order, which the <= string
                    ' comparison in the While relies on.
                    strBuf = CheckDate.ToString("yyyy年MM月dd日")      'DateCount回目の処理における日付
                    AddStyleFlag = 0                                    '予定追加時のスタイル設定のフラグ
                    ' Takes every line for the day being walked, including date-less continuation
                    ' lines and lines older than the window's first day. Schedule.dat must be in
                    ' ascending date order.
                    While strSchedule2.Length > CheckCount AndAlso _
                        (strSchedule2(CheckCount).Split(vbTab)(0) <= strBuf OrElse strSchedule2(CheckCount).Split(vbTab)(0) = "")

                        '既存のスケジュールを出力
                        outputSchedule += strSchedule2(CheckCount) & vbCrLf

                        ' After the While, the flag means: 0 if no line was copied for this day, 1
                        ' if lines were copied but none carries this name, and 2 if one does. Once
                        ' it reaches 2 it stays 2, and a day at 2 gets no new entry.
                        If strSchedule2(CheckCount).Split(vbTab)(1) = strName Then
                            AddStyleFlag = 2                    'スケジュール存在確認
                        End If
                        If AddStyleFlag <> 2 Then
                            AddStyleFlag = 1                    '2以外の場合の処理
                        End If

                        CheckCount += 1
                    End While

                    ' Past days still have their existing lines copied above, but they never
                    ' receive a new entry.
                    If CDate(strBuf) <= dtToday.AddDays(-1) Then Continue For
                    If CheckDateSchedule(strDate, strName, {strBuf, ""}) = True Then     'スケジュールが処理する日のものならば

                        If AddStyleFlag = 1 Then    '同日に他のスケジュールがある場合
                            Dim RemoveOrNot As String
                            ' A line holding only the date and a tab (and its colour), with no name.
                            RemoveOrNot = System.Text.RegularExpressions.Regex.Match(outputSchedule, "(?<=^|\n)" & strBuf & "\t(\t[^\t\r\n]*)?\r\n$").Value
                            ' With AddStyle 2, when the last copied line is a name-less line for
                            ' this day, the new entry goes just before it. So "...D\t\tX\r\n"
                            ' becomes "...D\tName\r\nD\t\tX\r\n"; otherwise the entry is appended.
                            ' Without Multiline, ^ in the lookbehind matches only at the start of
                            ' the text. strBuf contains no regex metacharacters.
                            If Settings.Instance.AddStyle = 2 And RemoveOrNot <> "" Then
                                outputSchedule = outputSchedule.Substring(0, _
                                                                         outputSchedule.Length - RemoveOrNot.Length) & _
                                                                                             strBuf & vbTab & _
                                                                                             strName & vbCrLf & _
                                                                                             RemoveOrNot
                            Else
                                outputSchedule += strBuf & vbTab & strName & vbCrLf
                            End If
                        ElseIf AddStyleFlag = 0 Then
                            ' No existing line was copied for this day, so the entry is simply
                            ' appended.
                            outputSchedule += strBuf & vbTab & strName & vbCrLf
                        End If
                    End If
                Next

                File.WriteAllText(Path.Combine(strPath, "Schedule.dat"), outputSchedule)
            End If
        Next

    End Sub

#End Region

    Private Sub btnHolidayInport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHolidayInport.Click

        '確認
        If MessageBox.Show("インポートには指定のファイルが必要となります。" & vbCrLf & _
                           "指定のファイル以外をインポートした場合、当ソフトウェアの動作は保障されません。", "インポート確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub

        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ofd.Filter = "datファイル(*.dat)|*.dat|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "ファイルインポート"

        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        ofd.Multiselect = False

        ' ImportFlag makes SettpHoliday use the lines just read instead of rereading Holiday.dat.
        ' It is not reset here, so later calls to SettpHoliday also keep the imported lines.
        If ofd.ShowDialog() = DialogResult.OK Then
            ImportFlag = True
            strHoliday = File.ReadAllLines(ofd.FileName)
            SettpHoliday()
        End If
        ofd.Dispose()
    End Sub

    Private Sub SettpHoliday()
        dgvHoliday.Rows.Clear()
        If Not ImportFlag Then
            strHoliday = File.ReadAllLines(Path.Combine(strPath, "Holiday.dat"))
        End If
        ' The last line is not a holiday but the text for lblHolidayInfo, so the file needs at
        ' least one line. Each other line's date goes to the date column, its name to the name column.
        For i As Integer = 0 To strHoliday.Length - 2
            Dim strHolidayTxt() As String = strHoliday(i).Split(vbTab)
            ' As with the regular schedules, each holiday line needs a tab, or the second field is
            ' missing.
            dgvHoliday.Rows.Add(strHolidayTxt(0), strHolidayTxt(1))
        Next
        ' For example, a three-line file gives two holiday rows, and its third line becomes the
        ' label text.
        lblHolidayInfo.Text = strHoliday(strHoliday.Length - 1)
        dgvHoliday.DefaultCellStyle.SelectionForeColor = GetForeColor()
        dgvHoliday.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor
    End Sub

    '六曜・60干支表示ラジオボタンのCheckedプロパティが変化したとき
    Private Sub rbJapaneseLunisolarVisible3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbJapaneseLunisolarVisible3.CheckedChanged
        ' CheckedChanged also fires when the button becomes unchecked, so the colour controls are
        ' enabled and disabled together with the third option.
        lblJapaneseLunisolarColor.Enabled = rbJapaneseLunisolarVisible3.Checked
        cbJapaneseLunisolar.Enabled = rbJapaneseLunisolarVisible3.Checked
        cbJapaneseLunisolarColor.Enabled = rbJapaneseLunisolarVisible3.Checked

        'DrawModeを変更する
        If cbJapaneseLunisolar.Enabled Then
            ' Owner drawing lets cbJapaneseLunisolar_DrawItem paint each entry in its own colour.
            ' When the controls are disabled, normal drawing is used instead.
            cbJapaneseLunisolar.DrawMode = DrawMode.OwnerDrawVariable
        Else
            cbJapaneseLunisolar.DrawMode = DrawMode.Normal
        End If
        If cbJapaneseLunisolarColor.Enabled Then
            cbJapaneseLunisolarColor.DrawMode = DrawMode.OwnerDrawVariable
        Else
            cbJapaneseLunisolarColor.DrawMode = DrawMode.Normal
        End If
    End Sub

    '六曜コンボボックスを描画するとき
    Private Sub cbJapaneseLunisolar_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbJapaneseLunisolar.DrawItem
        ' An index of -1 is passed when there is no item to draw.
        If e.Index = -1 Then
            Return
        End If

        'コントロールに合わせ背景を塗りつぶす
        e.DrawBackground()

        'テキストの描画位置とフォーマットを指定する
        Dim rctf As New RectangleF
        ' The text gets a fixed 3-pixel left inset and is nudged down 1 pixel.
        rctf.X = 3
        rctf.Y = e.Bounds.Y + 1
        rctf.Width = e.Bounds.Width
        rctf.Height = e.Bounds.Height

        '項目の色を設定する
        Dim textColor As Color = JapaneseLunisolarColor(e.Index)
        ' A highlighted item uses the highlight text colour so it stays readable on the selection
        ' background.
        If e.ForeColor = SystemColors.HighlightText Then textColor = e.ForeColor

        '文字列を描く
        Using br As New SolidBrush(textColor)
            e.Graphics.DrawString(CStr(cbJapaneseLunisolar.Items(e.Index)), e.Font, br, rctf)
        End Using

        'フォーカスのある項目か調べ、フォーカスがあればフォーカス枠を描画する
        e.DrawFocusRectangle()
    End Sub

    '六曜コンボボックスを選択したとき
    Private Sub cbJapaneseLunisolar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbJapaneseLunisolar.SelectedIndexChanged
        ' This shows the selected entry's colour name. The colour handler it triggers finds the
        ' colour unchanged and returns without writing.
        cbJapaneseLunisolarColor.SelectedItem = JapaneseLunisolarColor(cbJapaneseLunisolar.SelectedIndex).Name
    End Sub

    '六曜表示色コンボボックスを選択したとき
    Private Sub cbJapaneseLunisolarColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbJapaneseLunisolarColor.SelectedIndexChanged

        'InitializeComponent中なら無視する
        If InitializedFlag Then Exit Sub

        ' The equality exit is what stops a sync from cbJapaneseLunisolar_SelectedIndexChanged
        ' from writing the colour back.
        If cbJapaneseLunisolar.Items.Count = 0 OrElse _
           Color.FromName(CStr(cbJapaneseLunisolarColor.SelectedItem)) = JapaneseLunisolarColor(cbJapaneseLunisolar.SelectedIndex) Then Exit Sub

        ' Only the working copy changes. The Refresh below repaints the entries in their new
        ' colours.
        JapaneseLunisolarColor(cbJapaneseLunisolar.SelectedIndex) = Color.FromName(CStr(cbJapaneseLunisolarColor.SelectedItem))

        '六曜コンボボックスを更新
        cbJapaneseLunisolar.Refresh()

    End Sub

    '六曜・六曜表示色についてのプログラムの初期設定をする
    Private Sub SettpJapaneseLunisolar()
        Dim strJapaneseLunisolar() As String

        ' Working on a clone keeps these edits out of the collection held by Settings.Instance.
        JapaneseLunisolarColor = Settings.Instance.JapaneseLunisolarColor.Clone()
        cbJapaneseLunisolarColor.Items.Clear()

        '六曜表示色コンボボックスへ色名をセットする
        For Each minfo As Reflection.MemberInfo In GetType(System.Drawing.Color).GetProperties()
            Dim c As Color = System.Drawing.Color.FromName(minfo.Name)

            'システムカラー、透明は除く
            If (c.A = 0 And c.R = 0 And c.G = 0 And c.B = 0) OrElse _
               (minfo.Name <> "White" And c.R = Color.White.R And _
                c.G = Color.White.G And c.B = Color.White.B) Then
                Continue For
            End If
            cbJapaneseLunisolarColor.Items.Add(minfo.Name)
        Next
        If cbJapaneseLunisolarColor.Items.Count <> 0 Then cbJapaneseLunisolarColor.SelectedIndex = 0 'First Index

        '六曜コンボボックスへ六曜をセットする。
        cbJapaneseLunisolar.Items.Clear()
        ' Entries are split on single spaces, and their order must match JapaneseLunisolarColor's
        ' indexes.
        strJapaneseLunisolar = JAPANESE_LUNISOLAR.Split(" "c)   '六曜
        For Each strBuf As String In strJapaneseLunisolar
            cbJapaneseLunisolar.Items.Add(strBuf)
        Next
        ' Setting the index raises SelectedIndexChanged, which syncs the colour combo to the first
        ' entry. The list must not be empty.
        cbJapaneseLunisolar.SelectedIndex = 0

        '六曜・60干支表示方法選択
        If Settings.Instance.JapaneseLunisolarVisible = 0 Then
            rbJapaneseLunisolarVisible1.Checked = True
        ElseIf Settings.Instance.JapaneseLunisolarVisible = 1 Then
            rbJapaneseLunisolarVisible2.Checked = True
        Else
            rbJapaneseLunisolarVisible3.Checked = True
        End If
    End Sub

#Region "アラーム設定"

    ''' <summary>
    ''' Backspace on a cell that is not being edited starts an edit and clears the text, so one key
    ''' press empties the cell.
    ''' </summary>
    Private Sub dgvAlarm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAlarm.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            'BackSpaceキーが押されなかったときは、
            'イベントハンドラを抜ける
            Exit Sub
        End If

        'BackSpaceキーが押されたときは、現在のセルを編集モードにする
        dgvAlarm.BeginEdit(True)
        'セルの値を空にする
        dgvAlarm.EditingControl.Text = ""
    End Sub

    ''' <summary>
    ''' Rows with error text are skipped so the row number does not cover the error icon.
    ''' </summary>
    Private Sub dgvAlarm_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvAlarm.RowPostPaint

        'エラーが表示されている行なら終了
        If dgvAlarm.Rows(e.RowIndex).ErrorText <> "" Then
            Return
        End If

        'ヘッダーセルに行番号を表示するかどうか
        If dgvAlarm.RowHeadersVisible Then
            'RowPostPaint イベントで表示する。描画するとき、行ヘッダーに選択
            'されたセルを示す三角形が表示されなくなるため
            Dim rect As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, _
                dgvAlarm.RowHeadersWidth, e.RowBounds.Height)

            ' The header rectangle shrinks by 2 pixels on each side. The 1-based number (row 0
            ' shows "1") is right-aligned and vertically centred, using the row's font and colour
            ' when set and the grid's otherwise.
            rect.Inflate(-2, -2)
            '行番号を描画する
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
                If(e.InheritedRowStyle.Font, dgvAlarm.Font), rect, _
                If(e.InheritedRowStyle.ForeColor.IsEmpty, dgvAlarm.ForeColor, e.InheritedRowStyle.ForeColor), _
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If

    End Sub

    ''' <summary>
    ''' In the date column, "M月D日" is rewritten in zero-padded form, so "3月5日" becomes "03月05日".
    ''' Weekday text such as "月曜日" contains both characters but fails IsDate as "2000年月曜日", so it is
    ''' left exactly as typed.
    ''' </summary>
    Private Sub dgvAlarm_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles dgvAlarm.CellParsing

        If e.ColumnIndex = dgvAlarm.Columns("AlarmDateColumn").Index Then

            Dim strDate As String
            strDate = StrConv(e.Value.ToString(), vbNarrow, 0)      '全角文字を半角に変換
            If strDate.Contains("月") And strDate.Contains("日") And IsDate("2000年" & strDate) = True Then
                e.Value = Convert.ToInt32(strDate.Substring(0, strDate.IndexOf("月"))).ToString("00") & "月" & _
                          Convert.ToInt32(strDate.Substring(strDate.IndexOf("月") + 1).Replace("日", "")).ToString("00") & "日"
            End If
        ElseIf e.ColumnIndex = dgvAlarm.Columns("AlarmTimeColumn").Index Then
            ' Time text is only narrowed, with no padding or reformatting.
            e.Value = StrConv(e.Value.ToString(), vbNarrow, 0)      '全角文字を半角に変換
        Else
            e.Value = e.Value.ToString().Trim()                     '前後のスペースを除く
        End If
        ' ParsingApplied tells the grid to store e.Value as set here instead of converting the
        ' text itself.
        e.ParsingApplied = True

    End Sub

    'アラームグリッドのセル編集が終了した場合の処理
    Private Sub dgvAlarm_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvAlarm.CellValidating

        'セル内のデータが変更されていなければ終了
        If Convert.ToString(e.FormattedValue) = Convert.ToString(dgvAlarm(e.ColumnIndex, e.RowIndex).Value) Then
            ' Because the date column stores the padded form, typing "3月5日" over "03月05日" counts
            ' as a change and gets validated.
            Exit Sub
        End If

        'アラーム日付の場合
        If e.ColumnIndex = dgvAlarm.Columns("AlarmDateColumn").Index Then

            Dim strDate As String
            '全角文字を半角に変換
            strDate = StrConv(e.FormattedValue.ToString, vbNarrow, 0)

            '入力形式により場合分け
            '1.「土曜日」形式の場合
            If strDate.Length = 3 And System.Text.RegularExpressions.Regex.IsMatch(strDate, "[日月火水木金土]曜日") Then
                Exit Sub
            End If

            '2.「12月6日」形式の場合
            If strDate.Contains("月") And strDate.Contains("日") And IsDate("2000年" & strDate) = True Then
                Exit Sub
            End If

            '規定の形式でない場合エラーとしセル編集は中断される
            MessageBox.Show("日付に入力された形式が正しくありません。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True

            Exit Sub
        End If

        'アラーム時間の場合
        If e.ColumnIndex = dgvAlarm.Columns("AlarmTimeColumn").Index Then

            Dim strDate As String
            '全角文字を半角に変換
            strDate = StrConv(e.FormattedValue.ToString, vbNarrow, 0)

            ' The text must contain a colon and still parse once ":00" seconds are appended.
            ' "7:30" passes as "2000年1月1日 7:30:00", while "7:30:15" becomes "...7:30:15:00" and
            ' fails.
            If strDate.Contains(":") And IsDate("2000年1月1日 " & strDate & ":00") = True Then
                Exit Sub
            End If

            '規定の形式でない場合エラーとしセル編集は中断される
            MessageBox.Show("時間に入力された形式が正しくありません。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True

            Exit Sub
        End If

        '表示文字列の場合
        '空文字の場合エラーとしセル編集は中断される
        If e.FormattedValue.ToString.Trim = "" Then
            ' Any column other than date and time is the display text.
            MessageBox.Show("表示文字列を入力してください。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True

            Exit Sub
        End If

    End Sub

    Private Sub dgvAlarm_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvAlarm.CellBeginEdit
        '編集中のセルの背景色を設定
        dgvAlarm.CurrentCell.Style.BackColor = Settings.Instance.SelectionColor
    End Sub


    'アラームグリッドのセル編集が終了した場合の処理
    Private Sub dgvAlarm_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAlarm.CellEndEdit
        '編集したセルの背景色を戻す

        dgvAlarm.CurrentCell.Style.BackColor = Color.White
    End Sub

    ' Mono raises no CellParsing, so there the grids' CellParsing handlers run here, while the cell
    ' still holds its value from before the edit, and their result is stored at CellEndEdit.
    Private Sub Grid_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegularSchedule.CellValidated, dgvAlarm.CellValidated
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' This runs only under Mono, while an editing control exists and its text differs from the
        ' stored value.
        If Not IsMono OrElse dgv.EditingControl Is Nothing OrElse dgv.EditingControl.Text = Convert.ToString(dgv(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub
        ' The arguments carry the edited text, String as the target type and the cell's inherited
        ' style. They are passed to the parsing handler of whichever grid raised the event.
        Dim pe As New DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, dgv.EditingControl.Text, GetType(String), dgv(e.ColumnIndex, e.RowIndex).InheritedStyle)
        If dgv Is dgvAlarm Then dgvAlarm_CellParsing(dgv, pe) Else dgvRegularSchedule_CellParsing(dgv, pe)
        ' This field is shared by both grids, and Grid_CellEndEdit consumes it.
        MonoParsedValue = pe.Value
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRegularSchedule.CellEndEdit, dgvAlarm.CellEndEdit
        ' Nothing means no Mono parse is pending, so on other platforms the grid's normal commit
        ' stands.
        If MonoParsedValue Is Nothing Then Exit Sub
        DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex).Value = MonoParsedValue
        ' The field is cleared so that a later edit in either grid cannot reuse the value.
        MonoParsedValue = Nothing
    End Sub

#End Region

End Class
