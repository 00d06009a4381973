Partial Public Class dlgSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Once an import, reset or restore has already replaced the stored data, closing with Cancel
    ''' still returns OK, so the caller learns that the data changed even though the user cancelled.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If ImportFlag Or ResetFlag Or RestoreFlag Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Index 0 is the right side and 1 the left side, and each index shows its own hint label. The
    ''' hide-position labels depend on this side as well as on the hide style, so they are
    ''' recomputed too.
    ''' </summary>
    Private Sub cbAppPlace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAppPlace.SelectedIndexChanged
        lblViewPosition1.Visible = (cbAppPlace.SelectedIndex = 0)
        lblViewPosition2.Visible = (cbAppPlace.SelectedIndex = 1)

        SetlblHidePosition()
    End Sub

    Private Sub udFormStickOut_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udFormStickOut.Enter
        ' Selects the whole number on entry so typing replaces it rather than inserting digits.
        ' For example, a value of 15 selects 2 characters.
        udFormStickOut.Select(0, udFormStickOut.Value.ToString.Length)
    End Sub

    Private Sub udShowIdelTime_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udShowIdelTime.Enter
        udShowIdelTime.Select(0, udShowIdelTime.Value.ToString.Length)
    End Sub

    ''' <summary>
    ''' Every auto-hide option follows this checkbox. The idle-time controls also depend on
    ''' rbShowWay1, so SetShowIdelTime is called instead of setting them directly here.
    ''' </summary>
    Private Sub chkAppHide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAppHide.CheckedChanged
        lblAppHide.Enabled = chkAppHide.Checked
        cbAppHide.Enabled = chkAppHide.Checked
        SetlblHidePosition()

        lblFormStickOut1.Enabled = chkAppHide.Checked
        udFormStickOut.Enabled = chkAppHide.Checked
        lblFormStickOut2.Enabled = chkAppHide.Checked
        rbShowWay2.Enabled = chkAppHide.Checked
        rbShowWay1.Enabled = chkAppHide.Checked
        SetShowIdelTime()
    End Sub

    Private Sub cbAppHide_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAppHide.SelectedIndexChanged
        SetlblHidePosition()
    End Sub

    ''' <summary>
    ''' The idle-time controls depend only on whether rbShowWay1 is checked, so this is the only
    ''' radio button watched.
    ''' </summary>
    Private Sub rbShowWay1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbShowWay1.CheckedChanged
        SetShowIdelTime()
    End Sub

    ''' <summary>
    ''' Fills the view tab. The items must be added before SelectedIndex is assigned, or the index
    ''' would be out of range.
    ''' </summary>
    Private Sub SettpView()
        '[表示位置]
        cbAppPlace.Items.Clear()
        cbAppPlace.Items.Add("右側")
        cbAppPlace.Items.Add("左側")

        cbAppHide.Items.Clear()
        cbAppHide.Items.Add("横")
        cbAppHide.Items.Add("上")
        cbAppHide.Items.Add("隅")

        ' AppPlace packs two choices into one number: Mod 2 gives the side and \ 2 gives the hide
        ' style. For example, AppPlace 5 gives side 1 (left) and hide style 2 (corner), so valid
        ' values run from 0 to 5.
        cbAppPlace.SelectedIndex = Settings.Instance.AppPlace Mod 2
        cbAppHide.SelectedIndex = Settings.Instance.AppPlace \ 2
        chkTopMost.Checked = Settings.Instance.TopMost
        chkAppHide.Checked = Settings.Instance.AppHide
        udFormStickOut.Value = Settings.Instance.FormStickOut
        ' Only ShowWay 1 checks rbShowWay2; any other value leaves it unchecked.
        rbShowWay2.Checked = Settings.Instance.ShowWay = 1

        udShowIdelTime.Value = Settings.Instance.ShowIdleTime

        '色の設定
        cbHideColor.Items.Clear()
        ' Walks every property of Color and tries each name with Color.FromName. Names that are
        ' not known colors, such as R or Name, come back with A, R, G and B all zero and are
        ' dropped by the first test.
        For Each m As System.Reflection.MemberInfo In GetType(System.Drawing.Color).GetProperties()
            Dim c As Color = Color.FromName(m.Name)
            If c.A = 0 And c.R = 0 And c.G = 0 And c.B = 0 Then
                '透明な色は除外
            Else
                ' The second test drops any entry whose RGB equals White but whose name differs;
                ' Transparent, which has White's RGB with zero alpha, is removed here.
                If m.Name <> "White" And c.R = Color.White.R And c.G = Color.White.G And c.B = Color.White.B Then
                    '白っぽい色は除外
                Else
                    cbHideColor.Items.Add(m.Name)
                End If
            End If
        Next m
        ' Setting Text to the saved color's name picks the matching entry. The count guard skips
        ' this when the filter produced an empty list.
        If cbHideColor.Items.Count <> 0 Then cbHideColor.Text = Settings.Instance.HideColor.Name
    End Sub

    ''' <summary>
    ''' One label exists for each side × style pair, and label n matches AppPlace value n − 1. For
    ''' example, left (1) with top (1) gives 1 + 2×1 = 3, so lblHidePosition4 is shown. When
    ''' auto-hide is off, every label is hidden, and at most one is ever visible.
    ''' </summary>
    Private Sub SetlblHidePosition()
        lblHidePosition1.Visible = ((cbAppPlace.SelectedIndex = 0) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 0))
        lblHidePosition2.Visible = ((cbAppPlace.SelectedIndex = 1) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 0))
        lblHidePosition3.Visible = ((cbAppPlace.SelectedIndex = 0) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 1))
        lblHidePosition4.Visible = ((cbAppPlace.SelectedIndex = 1) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 1))
        lblHidePosition5.Visible = ((cbAppPlace.SelectedIndex = 0) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 2))
        lblHidePosition6.Visible = ((cbAppPlace.SelectedIndex = 1) And chkAppHide.Checked And (cbAppHide.SelectedIndex = 2))
    End Sub

    ''' <summary>
    ''' The idle time only applies when auto-hide is on and the first show method is chosen; both
    ''' conditions must hold.
    ''' </summary>
    Private Sub SetShowIdelTime()
        lblShowIdelTime1.Enabled = (chkAppHide.Checked And rbShowWay1.Checked)
        udShowIdelTime.Enabled = (chkAppHide.Checked And rbShowWay1.Checked)
        lblShowIdelTime2.Enabled = (chkAppHide.Checked And rbShowWay1.Checked)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, lets the user pick a .dat file starting in the Backup folder under
    ''' strPath, then backs up the current data before restoring the chosen file.
    ''' </summary>
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        '確認メッセージ
        If MessageBox.Show("バックアップデータを復元します。現在のデータはバックアップに保存されます。", "リストア", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'データファイル選択
        Dim dlg As New OpenFileDialog
        With dlg
            .InitialDirectory = System.IO.Path.Combine(strPath, "Backup")  '指定フォルダ
            .Filter = "datファイル(*.dat)|*.dat|すべてのファイル(*.*)|*.*"
            .FilterIndex = 1
            .Title = "リストア"
            ' Puts the process's current directory back after the dialog closes, so browsing
            ' elsewhere does not change later relative paths.
            .RestoreDirectory = True
            .CheckFileExists = True  'ファイルが存在していないとエラーメッセージ
            .CheckPathExists = True  'パスが存在していないとエラーメッセージ
        End With

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' The backup must run before the restore so the data being replaced is saved first, as the
        ' confirmation message promises.
        BackupProcess()
        RestoreProcess(dlg.FileName)
        MessageBox.Show("バックアップデータの復元に成功しました。", "リストア")
        ' From here on, Cancel returns OK through btnCancel_Click.
        RestoreFlag = True  'リストアされたため、終了時（キャンセル時）に保存してはいけない
    End Sub

    ''' <summary>
    ''' Replaces all settings with a fresh Settings object but carries UserID and UserKey over,
    ''' writes the result to the binary file at once, and then reloads the dialog from it.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        If MessageBox.Show("現在の設定をすべてリセットします。", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim ID As String = Settings.Instance.UserID     'ユーザー情報は消さないようにする
        Dim KEY As String = Settings.Instance.UserKey   'ユーザー情報は消さないようにする
        Settings.Instance = New Settings    '現在の設定を新規に作り直す
        Settings.Instance.UserID = ID       '変更前に取得したユーザー情報を新規の設定に追加
        Settings.Instance.UserKey = KEY     '変更前に取得したユーザー情報を新規の設定に追加
        Settings.SaveToBinaryFile()         'ユーザー情報に追記および初期設定をファイルに書き出し
        ' Raising InitializedFlag before DialogInitialized keeps the handlers that check it from
        ' showing their change warnings while the controls are refilled with the default values.
        InitializedFlag = True
        DialogInitialized()
        ResetFlag = True  'リセットされたため、終了時（キャンセル時）に保存してはいけない
    End Sub

    ''' <summary>
    ''' Shows the about box modally and on top. ShowDialog does not dispose the form, so Dispose is
    ''' called once it closes.
    ''' </summary>
    Private Sub btnVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVersion.Click
        Dim dlg As New dlgAbout
        dlg.TopMost = True
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Owner-draws each weekday entry in the color it currently has in WeekdayColor. Index −1 is
    ''' raised when there is no item to draw, and it is skipped.
    ''' </summary>
    Private Sub cbWeekday_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbWeekday.DrawItem
        If e.Index = -1 Then Exit Sub

        '背景と枠を描く
        e.DrawBackground()

        'フォームに合わせて位置を微調整する
        Dim rctf As New RectangleF
        rctf.X += 3
        rctf.Y = e.Bounds.Y + 1
        rctf.Width = e.Bounds.Width
        rctf.Height = e.Bounds.Height

        '文字色の設定
        Dim MyColor As Color = WeekdayColor(e.Index)
        ' When the item is drawn selected, e.ForeColor is HighlightText, and that color replaces
        ' the weekday color so the text follows the selection colors.
        If e.ForeColor = SystemColors.HighlightText Then
            MyColor = e.ForeColor
        End If

        '文字を描く
        Using br As New SolidBrush(MyColor)
            e.Graphics.DrawString( _
              cbWeekday.Items.Item(e.Index), _
              e.Font, _
              br, _
              rctf)
        End Using

        'フォーカスのある項目であれば、フォーカス枠を描く
        e.DrawFocusRectangle()
    End Sub

    Private Sub cbWeekday_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWeekday.SelectedIndexChanged
        ' Shows the chosen weekday's color in cbColor. This raises cbColor_SelectedIndexChanged,
        ' whose equality check stops it from writing the same color back.
        cbColor.SelectedItem = WeekdayColor(cbWeekday.SelectedIndex).Name
    End Sub

    ''' <summary>
    ''' Shared owner-draw for the color pickers. The item text is used as a color name: a swatch 30
    ''' px wide is filled with that color and outlined in the current fore color, and then the name
    ''' is drawn to the right of it.
    ''' </summary>
    Private Sub Combobox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbColor.DrawItem, cbSelectionColor.DrawItem, cbHideColor.DrawItem, cbJapaneseLunisolarColor.DrawItem
        If e.Index = -1 Then Exit Sub
        Dim strColorName As String = CType(cbColor.Items(e.Index), String)

        '背景と枠を描く
        e.DrawBackground()

        '◇色を表す四角形を描く
        'コンボボックス上の座標を指定
        Dim rctColor As New RectangleF
        rctColor.X = e.Bounds.X + 3
        rctColor.Y = e.Bounds.Y + 3
        rctColor.Width = 30
        ' The swatch is inset 3 px at the top and left and is 7 px shorter than the item. For
        ' example, a 16 px item gives a 9 px swatch, and the name starts at Bounds.X + 3 + 30 + 5
        ' = Bounds.X + 38.
        rctColor.Height = e.Bounds.Height - 7

        Using br As New SolidBrush(Color.FromName(strColorName))
            e.Graphics.FillRectangle( _
              br, _
              rctColor.X, _
              rctColor.Y, _
              rctColor.Width, _
              rctColor.Height)
        End Using
        Using pn As New Pen(e.ForeColor)
            e.Graphics.DrawRectangle( _
              pn, _
              rctColor.X, _
              rctColor.Y, _
              rctColor.Width, _
              rctColor.Height)
        End Using

        '◇色の名前を描く
        'フォームに合わせて位置を微調整する
        Dim rctName As New RectangleF
        rctName.X = rctColor.Right + 5
        rctName.Y = e.Bounds.Y + 1
        rctName.Width = e.Bounds.Width - rctColor.Width
        rctName.Height = e.Bounds.Height

        '文字を描く
        Using br As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString( _
              strColorName, _
              e.Font, _
              br, _
              rctName)
        End Using

        'フォーカスのある項目であれば、フォーカス枠を描く
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Writes the picked color into WeekdayColor at the selected weekday, then refreshes cbWeekday
    ''' so the entry is redrawn in its new color.
    ''' </summary>
    Private Sub cbColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbColor.SelectedIndexChanged
        If InitializedFlag = True Then Exit Sub                                                                                                              'フォームが初期化中のときは中断
        ' Skips the write when there are no weekdays yet or the color is unchanged. This is the
        ' case when cbWeekday_SelectedIndexChanged has just pushed the weekday's own color into
        ' this box.
        If cbWeekday.Items.Count = 0 OrElse Color.FromName(cbColor.SelectedItem) = WeekdayColor(cbWeekday.SelectedIndex) Then Exit Sub                       '選択された色が変わっていないときは中断
        ' Edits go to the form's WeekdayColor, which SettpDateSchedule filled from a Clone of the
        ' saved colors.
        WeekdayColor(cbWeekday.SelectedIndex) = Color.FromName(cbColor.SelectedItem)
        cbWeekday.Refresh()
    End Sub

    ''' <summary>
    ''' The same select-all-on-entry behavior, shared by several NumericUpDown controls.
    ''' </summary>
    Private Sub NumericUpDown_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udOpacity.Enter, udBackup.Enter, udViewTerm1.Enter, udViewTerm2.Enter
        With CType(sender, NumericUpDown)
            .Select(0, .Value.ToString.Length)
        End With
    End Sub

    ''' <summary>
    ''' Warns about the effect of changing the view term at most once per load. SettpDateSchedule
    ''' arms TermFlag after setting the initial values, and the first user change clears it, so
    ''' later changes show nothing.
    ''' </summary>
    Private Sub udViewTerm_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udViewTerm1.ValueChanged, udViewTerm2.ValueChanged
        If InitializedFlag = True Then Exit Sub                                                                                                              'フォームが初期化中のときは中断
        If TermFlag = True Then
            MessageBox.Show("表示期間が変更されました。" + vbNewLine + vbNewLine + "表示期間以降のスケジュールおよび日記は削除されます。" + vbNewLine + "表示期間以前のスケジュールおよび日記はログに保存されます。", "変更", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TermFlag = False                      '初期化が終わっていることを消去
        End If
    End Sub

    ''' <summary>
    ''' Fills the general tab. ToolbarDock 0 is the top and 1 is the bottom, and the items are added
    ''' before the index is set. The selection color list uses the same filter as the hide color
    ''' list.
    ''' </summary>
    Private Sub SettpGeneral()
        '[表示位置]
        chkStartupFlag.Checked = Settings.Instance.StartupFlag
        chkInputMode.Checked = Settings.Instance.InputMode
        cbToolbarDock.Items.Clear()
        cbToolbarDock.Items.Add("最上部")
        cbToolbarDock.Items.Add("最下部")
        cbToolbarDock.SelectedIndex = Settings.Instance.ToolbarDock

        '[色設定]
        cbSelectionColor.Items.Clear()
        For Each m As System.Reflection.MemberInfo In GetType(System.Drawing.Color).GetProperties()
            Dim c As Color = Color.FromName(m.Name)
            If c.A = 0 And c.R = 0 And c.G = 0 And c.B = 0 Then
                '透明な色は除外
            Else
                If m.Name <> "White" And c.R = Color.White.R And c.G = Color.White.G And c.B = Color.White.B Then
                    '白っぽい色は除外
                Else
                    cbSelectionColor.Items.Add(m.Name)
                End If
            End If
        Next m
        If cbSelectionColor.Items.Count <> 0 Then cbSelectionColor.Text = Settings.Instance.SelectionColor.Name
        udOpacity.Value = Settings.Instance.FormOpacity

        '[バックアップ]
        udBackup.Value = Settings.Instance.BackupSpan
    End Sub

    ''' <summary>
    ''' Fills the date-schedule tab. AddStyle 1 checks rbAddStyle1, and any other value checks
    ''' rbAddStyle2.
    ''' </summary>
    Private Sub SettpDateSchedule()
        '[追加方法]
        If Settings.Instance.AddStyle = 1 Then
            rbAddStyle1.Checked = True
        Else
            rbAddStyle2.Checked = True
        End If
        chkShowDialog.Checked = Settings.Instance.ShowDialog

        '[色設定]
        WeekdayColor = Settings.Instance.WeekdayColor.Clone()
        cbColor.Items.Clear()
        For Each m As System.Reflection.MemberInfo In GetType(System.Drawing.Color).GetProperties()
            Dim c As Color = Color.FromName(m.Name)
            If c.A = 0 And c.R = 0 And c.G = 0 And c.B = 0 Then
                '透明な色は除外
            Else
                If m.Name <> "White" And c.R = Color.White.R And c.G = Color.White.G And c.B = Color.White.B Then
                    '白っぽい色は除外
                Else
                    cbColor.Items.Add(m.Name)
                End If
            End If
        Next m
        If cbColor.Items.Count <> 0 Then cbColor.SelectedIndex = 0

        cbWeekday.Items.Clear()
        ' The loop stops at Length − 2, so the last character of WEEKDAY_STRING gets no item. Each
        ' other character becomes a weekday item, and 祝日 is appended last. WeekdayColor is indexed
        ' in this item order.
        For i As Integer = 0 To WEEKDAY_STRING.Length - 2
            cbWeekday.Items.Add(WEEKDAY_STRING.Substring(i, 1) + "曜日")
        Next
        cbWeekday.Items.Add("祝日")
        ' This selection raises cbWeekday_SelectedIndexChanged, which moves cbColor from its
        ' placeholder index 0 to the first weekday's color.
        cbWeekday.SelectedIndex = 0

        '[表示期間]
        udViewTerm1.Value = Settings.Instance.ViewTerm1
        udViewTerm2.Value = Settings.Instance.ViewTerm2
        chkAutoSelect.Checked = Settings.Instance.AutoSelect
        chkMonthlyLine.Checked = Settings.Instance.MonthlyLine
        TermFlag = True  'コントロールの初期化にValueChangedが使われているため、初期化を終えたことを記しておく
    End Sub

    Private Sub chkTimeScheduleVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimeScheduleVisible.CheckedChanged
        lblViewTime1.Enabled = chkTimeScheduleVisible.Checked
        lblViewTime2.Enabled = chkTimeScheduleVisible.Checked
        lblViewTime3.Enabled = chkTimeScheduleVisible.Checked
        lblViewTime4.Enabled = chkTimeScheduleVisible.Checked
        udViewTime1.Enabled = chkTimeScheduleVisible.Checked
        udViewTime2.Enabled = chkTimeScheduleVisible.Checked
        cbViewTime.Enabled = chkTimeScheduleVisible.Checked
    End Sub

    ''' <summary>
    ''' The same select-all-on-entry behavior for the start and end hour boxes.
    ''' </summary>
    Private Sub udViewTime_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udViewTime1.Enter, udViewTime2.Enter
        With CType(sender, NumericUpDown)
            .Select(0, .Value.ToString.Length)
        End With
    End Sub

    Private Sub udViewTime1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udViewTime1.ValueChanged
        ' Keeps the start hour before the end hour. For example, start 9 gives an end minimum of
        ' 10. NumericUpDown raises its Value when Minimum passes it, so the end hour is pushed
        ' along.
        udViewTime2.Minimum = udViewTime1.Value + 1 '始業時間よりも遅く制限
    End Sub

    Private Sub udViewTime2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udViewTime2.ValueChanged
        ' The mirror rule: for example, end 18 caps the start at 17.
        udViewTime1.Maximum = udViewTime2.Value - 1 '終業時間よりも早く制限
    End Sub

    ''' <summary>
    ''' Index 0 is one hour and 1 is thirty minutes. Only a change to one hour warns, and the
    ''' message is informational only; the selection is not reverted.
    ''' </summary>
    Private Sub cbViewTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbViewTime.SelectedIndexChanged
        If InitializedFlag = True Then Exit Sub                                                                     'フォームが初期化中のときは中断
        If cbViewTime.SelectedIndex = 1 Then Exit Sub                                                               '30分に変更されたときは処理不要
        MessageBox.Show("表示時間の単位が1時間に変更されようとしています。" + vbNewLine + "この場合、XX:30 ～ XX:00 の内容はすべて消去されますが、問題ない場合は設定作業を進めてください。", "変更確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Fills the time-schedule tab. The hour values are set before the unit list is built, and the
    ''' unit index is assigned after its items exist.
    ''' </summary>
    Private Sub SettpTimeSchedule()
        '[表示設定]
        chkTimeScheduleVisible.Checked = Settings.Instance.TimeScheduleVisible
        udViewTime1.Value = Settings.Instance.ViewTime1
        udViewTime2.Value = Settings.Instance.ViewTime2
        cbViewTime.Items.Clear()
        cbViewTime.Items.Add("1時間")
        cbViewTime.Items.Add("30分")
        cbViewTime.SelectedIndex = Settings.Instance.ViewTimeIndex
        chkTimeCheckVisible.Checked = Settings.Instance.TimeCheckVisible
    End Sub

    Private Sub chkMemoVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMemoVisible.CheckedChanged
        ' The memo sub-options follow whether the memo is shown at all.
        chkMultiColumns.Enabled = chkMemoVisible.Checked
        lblRows.Enabled = chkMemoVisible.Checked
        udMemoRows.Enabled = chkMemoVisible.Checked
    End Sub

    Private Sub chkMultiColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultiColumns.CheckedChanged

        If InitializedFlag = True Then Exit Sub                                                                     'フォームが初期化中のときは中断
        chkShowTarget.Enabled = Not chkMultiColumns.Checked
        chkTodoMode.Enabled = Not chkMultiColumns.Checked

        ' Only switching back to one row warns, because that is the change that discards the
        ' second row's content.
        If chkMultiColumns.Checked = True Then Exit Sub                                                             '複数行に変更されたときは処理不要
        MessageBox.Show("メモの行数が2行から1行に変更されようとしています。" + vbNewLine + "2行目の内容はすべて消去されますが、問題ない場合は設定作業を進めてください。", "変更確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub udMemoRows_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udMemoRows.Enter
        udMemoRows.Select(0, udMemoRows.Value.ToString.Length)
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTodoMode.CheckedChanged, chkShowTarget.CheckedChanged
        chkMultiColumns.Enabled = Not (chkShowTarget.Checked Or chkTodoMode.Checked)
        dgvLimit.Enabled = chkTodoMode.Checked
        ' The grid's text and headers are recolored black or gray to show whether it is enabled.
        ' This runs even during loading, before the InitializedFlag guard, so the grid's look
        ' matches the loaded setting.
        dgvLimit.EnableHeadersVisualStyles = dgvLimit.Enabled

        If dgvLimit.Enabled = True Then
            dgvLimit.DefaultCellStyle.SelectionForeColor = Color.Black
            dgvLimit.DefaultCellStyle.ForeColor = Color.Black
            dgvLimit.RowHeadersDefaultCellStyle.ForeColor = Color.Black
            dgvLimit.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        Else
            dgvLimit.DefaultCellStyle.SelectionForeColor = Color.Gray
            dgvLimit.DefaultCellStyle.ForeColor = Color.Gray
            dgvLimit.RowHeadersDefaultCellStyle.ForeColor = Color.Gray
            dgvLimit.ColumnHeadersDefaultCellStyle.ForeColor = Color.Gray
        End If

        '変更を制限
        If InitializedFlag = True Then Exit Sub                                                                     'フォームが初期化中のときは中断
        ' Only unchecking warns, because that is the change that deletes the linked data.
        If sender Is chkShowTarget And chkShowTarget.Checked = False Then
            MessageBox.Show("関連付け機能が解除されようとしています。" + vbNewLine + "関連付けられたファイルおよびフォルダはすべて消去されますが、問題ない場合は設定作業を進めてください。", "変更確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf sender Is chkTodoMode And chkTodoMode.Checked = False Then
            MessageBox.Show("TODO機能が解除されようとしています。" + vbNewLine + "チェックの状態および期限の情報はすべて消去されますが、問題ない場合は設定作業を進めてください。", "変更確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Paints only the data cells of ColorColumn. The header row has index −1 and is excluded.
    ''' </summary>
    Private Sub dgvLimit_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvLimit.CellPainting
        'フォントカラーセル以外は除外
        If e.ColumnIndex <> dgvLimit.Columns.Item("ColorColumn").Index Or e.RowIndex < 0 Then Exit Sub

        'セル（内容の前景以外）描画
        e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)

        ' セルに色を塗る
        Dim r As Rectangle = e.CellBounds
        ' Shrinks the fill by 5 px on each side. For example, a 100×22 cell gets a 90×12 swatch.
        r.Inflate(-5, -5) ' 実際に色を塗る部分をわずかに小さくする
        Using br As New SolidBrush(Color.FromName(e.FormattedValue.ToString))
            e.Graphics.FillRectangle(br, r) ' 塗る色を指定
        End Using

        ' Marks the cell as painted so the grid does not draw its default content over the swatch.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Validates a typed value before the grid accepts it. An unchanged edit passes, and any other
    ''' text must pass IsInteger. Otherwise an error is shown and the cell stays in edit mode.
    ''' </summary>
    Private Sub dgvLimit_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvLimit.CellValidating
        'ｶﾚﾝﾄｾﾙ文字列取得
        Dim CellStr As String = Convert.ToString(dgvLimit.CurrentCell.Value)

        '編集コントロール取得、キャスト
        Dim ctrlTextBox As TextBox = CType(dgvLimit.EditingControl, TextBox)

        ' With no TextBox editor, there is no typed text to check.
        If ctrlTextBox Is Nothing Then
            '編集コントロールなし
            Exit Sub
        End If

        If CellStr = ctrlTextBox.Text Then
            'そのまま
            Exit Sub
        End If

        '編集コントロール内容チェック 半角数字のみ許可
        If IsInteger(ctrlTextBox.Text) = False Then
            'エラー表示
            MessageBox.Show("半角数字で入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'キャンセル
            e.Cancel = True
        End If
    End Sub

    Private Sub btnLimitAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimitAdd.Click
    End Sub

    Private Sub btnLimitDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimitDelete.Click
    End Sub

    ''' <summary>
    ''' Fills the memo tab. The enabled states are set here directly because
    ''' chkMultiColumns_CheckedChanged returns early while InitializedFlag is set.
    ''' </summary>
    Private Sub SettpMemo()
        chkMemoVisible.Checked = Settings.Instance.MemoVisible
        chkMultiColumns.Checked = Settings.Instance.MultiColumns
        udMemoRows.Value = Settings.Instance.MemoRows
        chkShowTarget.Checked = Settings.Instance.ShowTarget
        chkTodoMode.Checked = Settings.Instance.TodoMode

        chkShowTarget.Enabled = Not chkMultiColumns.Checked
        chkTodoMode.Enabled = Not chkMultiColumns.Checked
        chkMultiColumns.Enabled = Not (chkShowTarget.Checked Or chkTodoMode.Checked)

        btnLimitAdd.Enabled = False
        btnLimitDelete.Enabled = False
        dgvLimit.Rows.Clear()
        ' LimitColor is read at each LimitDay index, so it must be at least as long as LimitDay.
        ' The day goes in as text: Mono converts typed text to the type of the cell's value before
        ' dgvLimit_CellValidating runs, so an Integer refused a non-number without the message.
        For i As Integer = 0 To Settings.Instance.LimitDay.Length - 1
            ' Each row holds the day as text, a fixed 日 unit and the color name that
            ' dgvLimit_CellPainting turns into a swatch.
            dgvLimit.Rows.Add(CStr(Settings.Instance.LimitDay(i)), "日", Settings.Instance.LimitColor(i).Name)
        Next i
    End Sub

    Private Sub chkDiary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDiary.CheckedChanged
        ' Clearing the diary also clears its check option before disabling it, so a disabled
        ' option is never left checked by this handler.
        If chkDiary.Checked = False Then chkDiaryCheckVisible.Checked = False
        chkDiaryCheckVisible.Enabled = chkDiary.Checked
    End Sub

    ''' <summary>
    ''' Fills the diary tab. DiaryVisible is set first, so its handler runs before the check option
    ''' is loaded.
    ''' </summary>
    Private Sub SettpDialy()
        chkDiary.Checked = Settings.Instance.DiaryVisible
        chkDiaryCheckVisible.Checked = Settings.Instance.DiaryCheckVisible
    End Sub

    Private Sub dgvRegularSchedule_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvRegularSchedule.KeyPress
        ' Backspace opens the cell for editing and empties it, so a value can be cleared without
        ' typing first.
        If e.KeyChar = ChrW(Keys.Back) Then
            dgvRegularSchedule.BeginEdit(True)  '編集開始
            dgvRegularSchedule.EditingControl.Text = "" '内容を空にする
        End If
    End Sub

    ''' <summary>
    ''' Draws a 1-based row number, right-aligned, inside the row header, inset 2 px.
    ''' </summary>
    Private Sub dgvRegularSchedule_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvRegularSchedule.RowPostPaint
        'エラーメッセージがある場合は描かない
        If dgvRegularSchedule.Rows(e.RowIndex).ErrorText <> "" Then Exit Sub
        '行ヘッダーが表示されていない場合は描かない
        If dgvRegularSchedule.RowHeadersVisible = False Then Exit Sub
        '行ヘッダーに行番号を描く
        Dim r As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, dgvRegularSchedule.RowHeadersWidth, e.RowBounds.Height)
        'Rectangleを少し小さくする
        r.Inflate(-2, -2)
        ' The row's inherited font and color are used when they are set; otherwise the grid's own
        ' font and color are used.
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
            If(e.InheritedRowStyle.Font, dgvRegularSchedule.Font), r, _
            If(e.InheritedRowStyle.ForeColor.IsEmpty, dgvRegularSchedule.ForeColor, e.InheritedRowStyle.ForeColor), _
            TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

    End Sub

    ''' <summary>
    ''' Normalizes user input before it is stored in the cell. In the date column, the text is first
    ''' narrowed to half-width, then checked against year 2000, which is a leap year so 2月29日 is
    ''' accepted.
    ''' </summary>
    Private Sub dgvRegularSchedule_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles dgvRegularSchedule.CellParsing
        If e.ColumnIndex = dgvRegularSchedule.Columns.Item("RegularScheduleDateColumn").Index Then
            Dim strYMD As String = StrConv(e.Value.ToString, VbStrConv.Narrow)
            ' A value valid as a day of January is kept as a day only. For example, 5日 becomes
            ' 05日.
            If strYMD.Contains("日") And IsDate("2000年1月" + strYMD) Then
                e.Value = Convert.ToInt32(strYMD.Replace("日", "")).ToString("00") + "日"
            ElseIf strYMD.Contains("月") And strYMD.Contains("日") And IsDate("2000年" + strYMD) Then
                e.Value = Convert.ToInt32(strYMD.Substring(0, strYMD.IndexOf("月"))).ToString("00") + "月" + CInt(strYMD.Substring(strYMD.IndexOf("月") + 1).Replace("日", "")).ToString("00") + "日"
            End If
        Else
            ' The other columns are only trimmed of surrounding spaces.
            e.Value = e.Value.ToString.Trim
        End If
        ' Tells the grid to store e.Value as it is, skipping its own conversion.
        e.ParsingApplied = True

        ' Rows below RegularScheduleCount are existing entries. Editing one appends a hidden row
        ' copied from the current row's cells, which still hold the pre-edit values during
        ' parsing, and tags the edited row as Edit. Tag is not checked here, so every committed
        ' edit on such a row adds another hidden copy.
        If dgvRegularSchedule.CurrentRow.Index < RegularScheduleCount Then
            '↓リスト変更されていないものが修正されれば新規として追加
            dgvRegularSchedule.Rows.Add(dgvRegularSchedule.CurrentRow.Cells.Item("RegularScheduleDateColumn").Value, dgvRegularSchedule.CurrentRow.Cells.Item("RegularScheduleNameColumn").Value)
            '↓新しく作った行を見えなくする
            dgvRegularSchedule.Rows(dgvRegularSchedule.Rows.Count - 1).Visible = False
            dgvRegularSchedule.CurrentRow.Tag = "Edit"
        End If

        ' Tells the user that an edit to an existing entry applies to schedules from today on.
        If e.RowIndex < RegularScheduleCount Then MessageBox.Show("定例スケジュールを編集しました。本日以降のスケジュールに関してこの予定は反映されます。", "編集", MessageBoxButtons.OK)
    End Sub
End Class
