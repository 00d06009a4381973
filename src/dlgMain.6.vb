Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

    '自動選択候補

    '時間スケジュールのファイル名

    'ダイアログ表示中フラグ

    '変更フラグ

    '初期化フラグ

    'Undo時有効のインデックス

    'アドインパス

#Region "MENU MEMO EVENT"
    ''' <summary>
    ''' Compacts the memo grid so that filled rows sit at the top, in their old order, records the
    ''' change for undo and saves the memo.
    ''' </summary>
    Private Sub cmsMemoOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsMemoOrder.Click

        If Settings.Instance.TodoMode Or Settings.Instance.ShowTarget Then

            'Undo用情報の取得-------------------------------------------------------------------------------

            '全セルのIconValue.toString情報を取得する
            Dim IconValues(dgvMemo.Rows.Count - 1, dgvMemo.Columns.Count - 1) As String
            '全セルのForeColor情報を取得する
            Dim ColorValues(dgvMemo.Rows.Count - 1, dgvMemo.Columns.Count - 1) As System.Drawing.Color
            ' Snapshot taken before anything moves, used later as the undo side of each cell; the
            ' icon column keeps its raw Value, the other columns their displayed FormattedValue.
            For Each ExistRow As DataGridViewRow In dgvMemo.Rows
                For ColumnIndex As Integer = 0 To dgvMemo.Columns.Count - 1
                    If ColumnIndex = dgvMemo.Columns("IconColumn").Index Then
                        IconValues(ExistRow.Index, ColumnIndex) = Convert.ToString(ExistRow.Cells(ColumnIndex).Value)
                    Else
                        IconValues(ExistRow.Index, ColumnIndex) = Convert.ToString(ExistRow.Cells(ColumnIndex).FormattedValue)
                    End If
                    ColorValues(ExistRow.Index, ColumnIndex) = ExistRow.Cells(ColumnIndex).Style.ForeColor
                Next
            Next

            ' NewRow is the next free slot and never passes the row being read, so a copy never
            ' overwrites a row not yet visited; e.g. rows "", "a", "", "b" become "a", "b", "",
            ' "".
            Dim NewRow As Integer = 0

            '文字の入っている行をを詰める
            For Each ExistRow As DataGridViewRow In dgvMemo.Rows
                Dim ExistData As String = ""
                For ColumnIndex As Integer = 0 To dgvMemo.Columns.Count - 1
                    ' The check column and the row number are ignored, so a row with only a tick and
                    ' no text counts as empty and is dropped.
                    If dgvMemo.Columns("TodoCheckColumn").Index = ColumnIndex Or dgvMemo.Columns("IndexColumn").Index = ColumnIndex Then Continue For
                    ExistData += Convert.ToString(ExistRow.Cells(ColumnIndex).Value)
                Next
                If ExistData = "" Then Continue For
                For ColumnIndex As Integer = 0 To dgvMemo.Columns.Count - 1
                    ' Cells are copied one by one into the target row; styles other than ForeColor
                    ' stay where they were.
                    dgvMemo.Rows(NewRow).Cells(ColumnIndex).Value = ExistRow.Cells(ColumnIndex).Value
                    dgvMemo.Rows(NewRow).Cells(ColumnIndex).Style.ForeColor = ExistRow.Cells(ColumnIndex).Style.ForeColor
                    ' Only Value is cleared on the vacated row, so its ForeColor is left as it
                    ' was; when a row is already in place nothing is cleared.
                    If ExistRow.Index <> NewRow Then ExistRow.Cells(ColumnIndex).Value = Nothing
                Next
                NewRow += 1
            Next

            '期限付きの場合は期限順に並びなおす
            Dim cell As DataGridViewCell = dgvMemo.CurrentCell
            If Settings.Instance.TodoMode Then dgvMemo.Sort(New LimitComparer(SortOrder.Ascending))
            ' Mono's Sort leaves no current cell (Windows keeps it on its row), which the grid's painting reads.
            If dgvMemo.CurrentCell Is Nothing Then dgvMemo.CurrentCell = cell
            '日付インデックスを設定する
            SetdgvMemoIndex()
            'undo情報をセットする
            For Each ExistRow As DataGridViewRow In dgvMemo.Rows
                ' Undo entries pair each grid position's new text and colour with the snapshot of
                ' the same position, so undo restores cell contents by position rather than by
                ' following moved rows.
                For ColumnIndex As Integer = 0 To dgvMemo.Columns.Count - 1
                    If ColumnIndex = dgvMemo.Columns("IconColumn").Index Then
                        ' The icon column again uses the raw Value so that it matches how it was
                        ' captured in the snapshot.
                        SetUndoTypeNone(dgvMemo, ExistRow.Index, ColumnIndex, Convert.ToString(ExistRow.Cells(ColumnIndex).Value), ExistRow.Cells(ColumnIndex).Style.ForeColor, IconValues(ExistRow.Index, ColumnIndex), ColorValues(ExistRow.Index, ColumnIndex))
                    Else
                        SetUndoTypeNone(dgvMemo, ExistRow.Index, ColumnIndex, Convert.ToString(ExistRow.Cells(ColumnIndex).FormattedValue), ExistRow.Cells(ColumnIndex).Style.ForeColor, IconValues(ExistRow.Index, ColumnIndex), ColorValues(ExistRow.Index, ColumnIndex))
                    End If
                Next
            Next

        Else

            ' CInt(True) is -1 in VB, so the product is 1 when MultiColumns is on (MemoColumn1 and
            ' MemoColumn2) and 0 when off (MemoColumn1 only).
            For Page As Integer = 0 To -1 * CInt(Settings.Instance.MultiColumns)
                Dim NewRow As Integer = 0
                ' Walks Settings.MemoRows rows, so the grid must hold at least that many rows.
                For ExistRow As Integer = 0 To Settings.Instance.MemoRows - 1
                    ' Empty cells are skipped and NewRow stays put, so the next filled cell moves
                    ' up into the gap.
                    If dgvMemo.Rows(ExistRow).Cells("MemoColumn" & CStr(Page + 1)).Value = "" Then Continue For
                    Dim KeepData As String = CStr(dgvMemo.Rows(ExistRow).Cells("MemoColumn" & CStr(Page + 1)).Value)
                    Dim KeepColor As System.Drawing.Color = dgvMemo.Rows(ExistRow).Cells("MemoColumn" & CStr(Page + 1)).Style.ForeColor
                    ' The target cell's undo entry is recorded before it is overwritten; when
                    ' ExistRow equals NewRow it records the same text, which keeps the entries one
                    ' per filled cell.
                    SetUndoTypeNone(dgvMemo, NewRow, dgvMemo.Columns("MemoColumn" & CStr(Page + 1)).Index, KeepData, KeepColor)
                    dgvMemo.Rows(NewRow).Cells("MemoColumn" & CStr(Page + 1)).Value = KeepData
                    dgvMemo.Rows(NewRow).Cells("MemoColumn" & CStr(Page + 1)).Style.ForeColor = KeepColor
                    If ExistRow <> NewRow Then
                        ' The vacated source cell is logged as empty with black text, which is
                        ' also the colour the compacted cell is left with after undo of the move.
                        SetUndoTypeNone(dgvMemo, ExistRow, dgvMemo.Columns("MemoColumn" & CStr(Page + 1)).Index, "", Color.Black)
                        dgvMemo.Rows(ExistRow).Cells("MemoColumn" & CStr(Page + 1)).Value = ""
                    End If
                    NewRow += 1
                Next
            Next
        End If

        ' Both branches end the same way: the memo is saved and all entries recorded above form
        ' one undo step.
        WriteMemo()
        UndoIndex += 1
    End Sub
    Private Sub cmsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsEdit.Click

        ' The context menu stores in its Tag the grid it was opened on.
        Dim dgvType As DataGridView = CType(cmsMenu.Tag, DataGridView)

        ' Acts only on the memo grid and only when ShowTarget is on; any other grid leaves the
        ' menu item with no effect.
        If dgvType IsNot dgvMemo Or Not Settings.Instance.ShowTarget Then Exit Sub

        Dim TargetDate As Date = Date.Now
        ' The deadline shown in the dialog defaults to now when the row's limit cell is blank.
        If dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("LimitColumn").FormattedValue.ToString <> "" Then TargetDate = CDate(dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("LimitColumn").Value)

        Dim NewIconFile As String = Convert.ToString(dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("IconColumn").Value)
        ' The add-in path is appended after a "|" separator, in the same form as the icon list
        ' that is built below.
        If strAddPath <> "" Then NewIconFile &= "|" & strAddPath

        Dim TodolistDialog As New dlgTodo(TargetDate, CStr(dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("MemoColumn1").Value), NewIconFile)
        'キャンセルならば中断
        If TodolistDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            ' On cancel the grid, undo state and file are left untouched.
            TodolistDialog.Dispose()
            Exit Sub
        End If

        '目標編集---------------------------------------------------------------------------------------------------
        If Settings.Instance.TodoMode And TodolistDialog.chkLimit.Checked = False Then
            SetUndoTypeNone(dgvType, dgvType.CurrentCell.RowIndex, dgvType.Columns("LimitColumn").Index, CStr(TodolistDialog.dtpLimit.Value), dgvType.CurrentRow.Cells("LimitColumn").Style.ForeColor)
            dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("LimitColumn").Value = TodolistDialog.dtpLimit.Value
        Else
            SetUndoTypeNone(dgvType, dgvType.CurrentCell.RowIndex, dgvType.Columns("LimitColumn").Index, Nothing, dgvType.CurrentRow.Cells("LimitColumn").Style.ForeColor)
            dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("LimitColumn").Value = Nothing
        End If

        '予定------------------------------------------------------------------------------------------------------
        SetUndoTypeNone(dgvType, dgvType.CurrentCell.RowIndex, dgvType.Columns("MemoColumn1").Index, TodolistDialog.txtTodo.Text, dgvType.CurrentRow.Cells("MemoColumn1").Style.ForeColor)
        dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("MemoColumn1").Value = TodolistDialog.txtTodo.Text

        'アイコン---------------------------------------------------------------------------------------------------
        Dim NewIconString As String = ""
        Dim TargetFile As String
        ' The dialog's target list is joined with "|", e.g. items a and b give "a|b", and an empty
        ' list gives "".
        For Each TargetFile In TodolistDialog.lvTarget.Items
            If NewIconString <> "" Then NewIconString &= "|"
            NewIconString &= TargetFile
        Next
        SetUndoTypeNone(dgvType, dgvType.CurrentCell.RowIndex, dgvType.Columns("IconColumn").Index, NewIconString, dgvType.CurrentRow.Cells("IconColumn").Style.ForeColor)
        dgvMemo.Rows(dgvMemo.CurrentCell.RowIndex).Cells("IconColumn").Value = NewIconString

        ' The deadline, text and icon changes above count as one undo step.
        UndoIndex += 1
        TodolistDialog.Dispose()
        WriteMemo()
        ' ChangeFlag is cleared just as CellEndEdit does after a normal edit.
        ChangeFlag = False
    End Sub
#End Region

#Region "MENU NOTICE EVENT"
    ''' <summary>
    ''' Keeps the tray menu from opening while a dialog owned by this form is showing.
    ''' </summary>
    Private Sub cmsNotice_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles cmsNotice.Opening
        If DialogFlag Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Not bound with Handles, so it runs only where it is attached elsewhere; only a left click
    ''' acts.
    ''' </summary>
    Private Sub Notice_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'マウスから
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If DialogFlag Then Exit Sub
        ' Reuses the Show menu item so both paths position and activate the form the same way.
        cmsShow.PerformClick()
    End Sub
    Private Sub cmsShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsShow.Click
        ' The form is positioned first and then brought to the front.
        SetFormShowPosition()
        Activate()
    End Sub
#End Region

#Region "MENU SCHEDULE EVENT"
    ''' <summary>
    ''' Schedule menu items only press the matching toolbar buttons, so the menu and the toolbar
    ''' share one handler.
    ''' </summary>
    Private Sub cmsSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSetup.Click
        tsbtnSetup.PerformClick()
    End Sub
    Private Sub cmsDayCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsDayCount.Click
        tsbtnDayCount.PerformClick()
    End Sub
#End Region

#Region "MENU PROGRAM EVENT"
    Private Sub cmsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsPreview.Click
        ' DialogFlag covers the whole preview. Without a printer, the dialog is not shown and the
        ' flag is cleared straight away. The dialog is disposed either way.
        DialogFlag = True
        ' The preview dialog is given the date schedule grid.
        Dim PreviewDialog As New dlgPreview(dgvDateSchedule)
        If CheckPrinter() Then PreviewDialog.ShowDialog()
        PreviewDialog.Dispose()
        DialogFlag = False
    End Sub
    Private Sub cmsLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsLog.Click
        tsbtnLog.PerformClick()
    End Sub
    Private Sub cmsHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsHelp.Click
        tsbtnHelp.PerformClick()
    End Sub
    Private Sub cmsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsExit.Click
        Close()
    End Sub
#End Region

#Region "DATAGRIDVIEWEX EVENT"
    Private Sub DataGridViewEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvDateSchedule.KeyDown, dgvTimeSchedule.KeyDown, dgvMemo.KeyDown
        ' Ctrl+Shift+Z has to be tested first, because the Ctrl+Z test also
        ' matches when Shift is held. Mono's grid begins an edit on the Z key before this event, and
        ' again on its key up, even with Ctrl held; both are ended so no editor keeps the old text.
        If (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.Z Then sender.EndEdit()
        If (e.Modifiers And Keys.Shift) = Keys.Shift And (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.Z Then
            tsbtnRedo.PerformClick()
        ElseIf (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.Z Then
            tsbtnUndo.PerformClick()
        End If
    End Sub
    Private Sub DataGridViewEX_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvDateSchedule.KeyUp, dgvTimeSchedule.KeyUp, dgvMemo.KeyUp
        If e.KeyCode = Keys.Z Then sender.EndEdit()
    End Sub
#End Region

#Region "DATEGRIDVIEW(SCHEDULE) EVENT"

    '日付スケジュールの幅調整イベント
    Private Sub dgvDateSchedule_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvDateSchedule.ColumnWidthChanged
        ' Width changes raised before initialisation finishes are ignored, so the grid's first
        ' layout does not overwrite the saved widths.
        If Not InitializedFlag Then Exit Sub
        If dgvDateSchedule.Columns("DateColumn").Width = 0 Or dgvDateSchedule.Columns("JapaneseLunisolarColumn").Width = 0 Then Exit Sub '列を非表示にするとWidth=0でイベントが発生する
        Settings.Instance.DateColumnWidth = dgvDateSchedule.Columns("DateColumn").Width
        Settings.Instance.JapaneseLunisolarColumnWidth = dgvDateSchedule.Columns("JapaneseLunisolarColumn").Width
        ' Settings are saved on every width change, not just on close.
        Settings.SaveToBinaryFile()
    End Sub

    'カレント日付スケジュールセル変更イベント
    Private Sub dgvDateSchedule_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDateSchedule.CurrentCellChanged
        ' Rows without a Tag are skipped because the Tag supplies the year that the file name
        ' needs.
        If dgvDateSchedule.CurrentRow Is Nothing OrElse dgvDateSchedule.CurrentRow.Tag Is Nothing Then Exit Sub
        tstxtYear.Text = CStr(dgvDateSchedule.CurrentRow.Tag)
        Dim strDayFile As String = Convert.ToString(dgvDateSchedule.CurrentRow.Cells("DateColumn").Value)
        ' The file name is the year text joined to the date cell's text up to its first "(",
        ' parsed as a date and formatted yyyyMMdd with ".dat" added.
        strDayFile = Format(Convert.ToDateTime(tstxtYear.Text & strDayFile.Split("(")(0)), "yyyyMMdd") & ".dat"
        ' Moving within the same day does not reload the time schedule or the diary.
        If strFileName = strDayFile Then Exit Sub
        strFileName = strDayFile
        ' Only panes that are visible are reloaded; a hidden pane keeps its old content until a
        ' later day change while it is shown.
        If Settings.Instance.TimeScheduleVisible Then ReadTimeSchedule()
        If Settings.Instance.DiaryVisible Then ReadDiary()
    End Sub

    '日付スケジュールセル編集開始イベント
    Private Sub dgvDateSchedule_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvDateSchedule.EditingControlShowing
        ' Suggestions come from acSource, which CellEndEdit fills with every non-empty text
        ' entered.
        If Not Settings.Instance.AutoSelect Then Exit Sub
        With CType(e.Control, DataGridViewTextBoxEditingControl)
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = acSource
        End With
    End Sub

    '日付スケジュールセルEXIT後イベント
    Private Sub dgvDateSchedule_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvDateSchedule.CellEndEdit
        ' Row handling and saving happen only when CellValidating found a change.
        If Not ChangeFlag Then Exit Sub

        Dim CellString As String = Convert.ToString(dgvDateSchedule.CurrentCell.Value)

        '自動選択候補に追加
        If Settings.Instance.AutoSelect And CellString <> "" Then acSource.Add(CellString)

        ' AddStyle 1 turns off the automatic removal and adding of rows; the schedule is still
        ' saved.
        If Settings.Instance.AddStyle <> 1 Then
            ' Clearing a cell removes its whole row.
            If CellString = "" Then
                Dim EnterRow As Integer = 1
                ' EnterRow tells the undo entry whether the removed row followed another row of
                ' the same date (-1) or started that date's block (1).
                If e.RowIndex <> 0 AndAlso dgvDateSchedule.Rows(e.RowIndex).Cells("DateColumn").Value = dgvDateSchedule.Rows(e.RowIndex - 1).Cells("DateColumn").Value Then EnterRow = -1
                dgvDateSchedule.Rows.RemoveAt(e.RowIndex)
                SetUndoTypeAddRemove(dgvDateSchedule, UndoRedoEX.RowEditType.Remove, e.RowIndex, EnterRow)
            Else
                ' Checks every row of the current date; a blank row is added only if none of them
                ' has an empty schedule cell.
                Dim NoBlankRow As Boolean = True
                Dim RowIndex As Integer = dgvDateSchedule.CurrentRow.Index
                Dim dtDate As Object = dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").Value
                ' Steps back to the first row carrying the same date before the forward scan
                ' begins.
                While Not RowIndex = 0 AndAlso dtDate = dgvDateSchedule.Rows(RowIndex - 1).Cells("DateColumn").Value : RowIndex -= 1 : End While
                Do While RowIndex < dgvDateSchedule.Rows.Count
                    If Convert.ToString(dgvDateSchedule.Rows(RowIndex).Cells("ScheduleColumn").Value) = "" Then NoBlankRow = False
                    RowIndex += 1
                    ' The scan stops at the end of the grid or at the first row with a different
                    ' date.
                    If RowIndex = dgvDateSchedule.Rows.Count OrElse dtDate <> dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").Value Then Exit Do
                Loop
                If NoBlankRow Then
                    ' The new row goes right after the edited row and is logged as an Add at that
                    ' index for undo.
                    SetRowAdd(dgvDateSchedule.CurrentRow.Index)
                    SetUndoTypeAddRemove(dgvDateSchedule, UndoRedoEX.RowEditType.Add, dgvDateSchedule.CurrentRow.Index + 1, -1)
                End If
            End If
            dgvDateSchedule.Refresh()
        End If

        ' The schedule is saved, a new undo step begins and ChangeFlag is reset, whichever branch
        ' ran above.
        WriteDateSchedule()
        UndoIndex += 1
        ChangeFlag = False
    End Sub

    '日付スケジュールセル編集後イベント
    Private Sub dgvDateSchedule_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvDateSchedule.CellValidating

        '編集前のセルの文字を取得
        Dim OldString As String = Convert.ToString(dgvDateSchedule.CurrentCell.Value)

        '編集後の文字列を取得
        Dim TextBoxEditingControl As TextBox = CType(dgvDateSchedule.EditingControl, TextBox)
        ' Without a text editor there is nothing to compare, and ChangeFlag keeps its previous
        ' value.
        If TextBoxEditingControl Is Nothing Then Exit Sub
        Dim NewString As String = TextBoxEditingControl.Text

        '変更チェック
        ChangeFlag = (OldString <> NewString)

        '変更が無ければ中断
        If Not ChangeFlag Then Exit Sub

        '編集前の情報を取得
        SetUndoTypeNone(dgvDateSchedule, dgvDateSchedule.CurrentCell.RowIndex, dgvDateSchedule.CurrentCell.ColumnIndex, NewString, dgvDateSchedule.CurrentCell.Style.ForeColor)

    End Sub
#End Region

#Region "DATAGRIDVIEW(TIMESCHEDULE) EVENT"
    '時間スケジュールの幅調整イベント
    Private Sub dgvTimeSchedule_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvTimeSchedule.ColumnWidthChanged
        If Not InitializedFlag Then Exit Sub
        If dgvTimeSchedule.Columns("TimeColumn").Width = 0 Then Exit Sub '列を非表示にするとWidth=0でイベントが発生する
        Settings.Instance.TimeColumnWidth = dgvTimeSchedule.Columns("TimeColumn").Width
        Settings.SaveToBinaryFile()
    End Sub
    '時間スケジュールセルEXIT後イベント
    Private Sub dgvTimeSchedule_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvTimeSchedule.CellEndEdit
        ' The day's check mark is refreshed on every end of edit, even when nothing changed,
        ' before the ChangeFlag test.
        Dim HaveItem As Boolean = CheckTimeSchedule()
        ' Walks upward from the current row, including it, and sets the mark on every row with the
        ' same date, stopping at row 0.
        Dim I As Integer = dgvDateSchedule.CurrentRow.Index
        While dgvDateSchedule.Rows(I).Cells("DateColumn").Value = dgvDateSchedule.CurrentRow.Cells("DateColumn").Value
            dgvDateSchedule.Rows(I).Cells("CheckColumn").Value = HaveItem
            If I = 0 Then Exit While
            I -= 1
        End While
        I = dgvDateSchedule.CurrentRow.Index
        ' Walks downward from the current row in the same way, stopping at the last row.
        While dgvDateSchedule.Rows(I).Cells("DateColumn").Value = dgvDateSchedule.CurrentRow.Cells("DateColumn").Value
            dgvDateSchedule.Rows(I).Cells("CheckColumn").Value = HaveItem
            If I = dgvDateSchedule.Rows.Count - 1 Then Exit While
            I += 1
        End While

        ' Only a real change saves the time schedule and opens a new undo step.
        If Not ChangeFlag Then Exit Sub

        WriteTimeSchedule()
        UndoIndex += 1
        ChangeFlag = False
    End Sub
    '時間スケジュールセル編集後イベント
    Private Sub dgvTimeSchedule_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvTimeSchedule.CellValidating
        '編集前のセルの文字を取得
        Dim OldString As String = Convert.ToString(dgvTimeSchedule.CurrentCell.Value)

        '編集後の文字列を取得
        Dim TextBoxEditingControl As TextBox = CType(dgvTimeSchedule.EditingControl, TextBox)
        If TextBoxEditingControl Is Nothing Then Exit Sub
        Dim NewString As String = TextBoxEditingControl.Text

        '変更チェック
        ChangeFlag = (OldString <> NewString)

        '変更が無ければ中断
        If Not ChangeFlag Then Exit Sub

        '編集前の情報を取得
        SetUndoTypeNone(dgvTimeSchedule, dgvTimeSchedule.CurrentCell.RowIndex, dgvTimeSchedule.CurrentCell.ColumnIndex, NewString, dgvTimeSchedule.CurrentCell.Style.ForeColor)

    End Sub
#End Region

#Region "DATAGRIDVIEW(MEMO) EVENT"
    '予定帳の幅調整イベント
    Private Sub dgvMemo_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvMemo.ColumnWidthChanged
        ' Column changes raised before initialisation finishes are ignored.
        If Not InitializedFlag Then Exit Sub
        ' MemoColumn1's fill weight is saved, and the deadline column width too unless the hidden
        ' column reports width zero.
        If dgvMemo.Columns("MemoColumn1").FillWeight <> 0 Then
            ' CInt rounds the Single fill weight to the nearest whole number, e.g. 42.6 is saved
            ' as 43.
            Settings.Instance.MemoFillWeight = CInt(dgvMemo.Columns("MemoColumn1").FillWeight)
            Settings.SaveToBinaryFile()
        End If
        If dgvMemo.Columns("LimitColumn").Width <> 0 Then
            Settings.Instance.LimitColumnWidth = dgvMemo.Columns("LimitColumn").Width
            Settings.SaveToBinaryFile()
        End If
    End Sub
    '予定帳セルEXIT後イベント
    Private Sub dgvMemo_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvMemo.CellEndEdit

        ' Nothing is saved unless CellValidating found a change.
        If Not ChangeFlag Then Exit Sub

        WriteMemo()
        UndoIndex += 1
        ChangeFlag = False

    End Sub
    '予定帳セル編集後イベント
    Private Sub dgvMemo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvMemo.CellValidating

        ' The two memo text columns are compared as text, the deadline column as a date; other
        ' columns are not checked here.
        If e.ColumnIndex = dgvMemo.Columns("MemoColumn1").Index Or e.ColumnIndex = dgvMemo.Columns("MemoColumn2").Index Then
            '------------------------------------テキストの場合-----------------------------------------------------------
            '編集前のセルの文字を取得
            Dim OldString As String = Convert.ToString(dgvMemo.CurrentCell.Value)

            '編集後の文字列を取得
            Dim TextBoxEditingControl As TextBox = CType(dgvMemo.EditingControl, TextBox)
            If TextBoxEditingControl Is Nothing Then Exit Sub
            Dim NewString As String = TextBoxEditingControl.Text

            '変更チェック
            ChangeFlag = (OldString <> NewString)

            '変更が無ければ中断
            If Not ChangeFlag Then Exit Sub

            '編集前の情報を取得
            SetUndoTypeNone(dgvMemo, dgvMemo.CurrentCell.RowIndex, dgvMemo.CurrentCell.ColumnIndex, NewString, dgvMemo.CurrentCell.Style.ForeColor)

        ElseIf e.ColumnIndex = dgvMemo.Columns("LimitColumn").Index Then

            '------------------------------------日付の場合-----------------------------------------------------------

            '編集前のセルの日時を取得
            Dim OldDate As Date = CDate(dgvMemo.CurrentCell.Value)

            '編集後の日時を取得
            Dim DateTimePickerEditingControl As DateTimePicker = CType(dgvMemo.EditingControl, DateTimePicker)
            If DateTimePickerEditingControl Is Nothing Then Exit Sub
            ' CDate of an empty cell gives the default Date, and the comparison result is ORed
            ' with ChangeFlag, so a change already pending stays set.
            Dim NewDate As Date = DateTimePickerEditingControl.Value

            '変更チェック
            ChangeFlag = (OldDate <> NewDate) Or ChangeFlag

            '変更が無ければ中断
            If Not ChangeFlag Then Exit Sub

            '編集前の情報を取得
            SetUndoTypeNone(dgvMemo, dgvMemo.CurrentCell.RowIndex, dgvMemo.CurrentCell.ColumnIndex, DateTimePickerEditingControl.Value.ToString, dgvMemo.CurrentCell.Style.ForeColor)

        End If

    End Sub
    '予定帳レイアウト変更イベント
    Private Sub dgvMemo_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvMemo.CellFormatting

        'todoか
        If Settings.Instance.TodoMode Then
            '期限が入っているか
            If dgvMemo.Rows(e.RowIndex).Cells("LimitColumn").Value IsNot Nothing Then

                ' A row with a deadline starts white, which stays if no threshold matches.
                e.CellStyle.BackColor = Color.White
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor

                Dim Today As Date = Date.Now.Date
                ' Thresholds are tested in array order and the first match wins; e.g. LimitDay {0,
                ' 3} with a deadline two days away fails 0, passes 3 and uses LimitColor(1).
                ' LimitColor needs an entry for each LimitDay.
                For ColorIndex As Integer = 0 To Settings.Instance.LimitDay.Length - 1
                    If Today.AddDays(Settings.Instance.LimitDay(ColorIndex)) >= CDate(dgvMemo.Rows(e.RowIndex).Cells("LimitColumn").Value).Date Then
                        e.CellStyle.BackColor = Settings.Instance.LimitColor(ColorIndex)
                        e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                        Exit For
                    End If
                Next

            End If
        End If

        ' When formatting the main text column, its colours are written into the icon and check
        ' cells' own styles so those cells match the row.
        If e.ColumnIndex = dgvMemo.Columns("MemoColumn1").Index Then
            dgvMemo.Rows(e.RowIndex).Cells("IconColumn").Style.BackColor = e.CellStyle.BackColor
            dgvMemo.Rows(e.RowIndex).Cells("IconColumn").Style.SelectionBackColor = e.CellStyle.SelectionBackColor
            dgvMemo.Rows(e.RowIndex).Cells("TodoCheckColumn").Style.BackColor = e.CellStyle.BackColor
            dgvMemo.Rows(e.RowIndex).Cells("TodoCheckColumn").Style.SelectionBackColor = e.CellStyle.SelectionBackColor
        End If

    End Sub
#End Region
End Class
