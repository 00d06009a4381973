' Runs the toolbar and context-menu commands for the form's three grids (date schedule, time
' schedule and memo): undo and redo, cut, copy, paste, clear, text colour, search and a few
' dialogs. Entering a cell stores that grid in cmsMenu.Tag, and the edit commands read their
' target grid from there. Context-menu items forward to the matching toolbar button's
' PerformClick, so both routes share one path. Each edit here calls SetUndoTypeNone and then
' advances UndoIndex, so the UndoData entries that share one UndoIndex form one undoable step, and
' UndoLength marks how much of the array is currently applied. After a change the edited grid's
' Write routine runs; undo and redo run all three.
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView

Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

#Region "変数 - UNDO -"

    '最大Undo数

    '配列の現在長さ

    'このインデックスで配列の同一の変更をくくる

#End Region

#Region "変数 - ツールチップ -"

#End Region

#Region "イベントプロシージャ - UND/REDO -"

    ''' <summary>
    ''' Undo steps back one group. UndoIndex is lowered first, then entries are walked from
    ''' UndoLength - 1 downward while they carry that index, so a group is reverted newest-first.
    ''' Example: UndoLength 5 and UndoIndex 3, with entries 3 and 4 stamped 2: the index becomes 2,
    ''' entries 4 then 3 are reverted, i ends at 2 and UndoLength becomes 3, leaving both entries in
    ''' the array for Redo.
    ''' </summary>
    Private Sub tsbtnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnUndo.Click

        If UndoData Is Nothing Then Exit Sub

        ' With nothing applied there is nothing to revert, and returning here keeps UndoIndex from
        ' being lowered.
        If UndoLength = 0 Then Exit Sub
        UndoIndex -= 1

        '--- UND/REDOの値を設定 ---
        Dim dgv As DataGridViewEX
        Dim i As Integer = UndoLength - 1
        dgv = Nothing
        ' The entry's ViewName picks the grid; any name that matches neither schedule grid is
        ' treated as the memo grid.
        While i >= 0 AndAlso UndoData(i).UndoIndex = UndoIndex
            If UndoData(i).ViewName = dgvDateSchedule.Name Then
                dgv = dgvDateSchedule
            ElseIf UndoData(i).ViewName = dgvTimeSchedule.Name Then
                dgv = dgvTimeSchedule
            Else
                dgv = dgvMemo
            End If


            If UndoData(i).RowEdit = UndoRedoEX.RowEditType.None Then
                ' For a time-schedule entry, the date-schedule row recorded in DateScheduleIndex
                ' is made current first, and that row's CheckColumn is refreshed from
                ' CheckTimeSchedule() once the value is restored.
                If dgv Is dgvTimeSchedule Then dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(UndoData(i).DateScheduleIndex).Cells("ScheduleColumn")
                If (dgv Is dgvMemo) AndAlso (UndoData(i).ColumnIndex = dgv.Columns("TodoCheckColumn").Index) Then dgv.BeginEdit(False)
                dgv.Rows(UndoData(i).RowIndex).Cells(UndoData(i).ColumnIndex).Value = UndoData(i).OldValue
                If (dgv Is dgvMemo) AndAlso (UndoData(i).ColumnIndex = dgv.Columns("TodoCheckColumn").Index) Then dgv.EndEdit()
                dgv.Rows(UndoData(i).RowIndex).Cells(UndoData(i).ColumnIndex).Style.ForeColor = UndoData(i).OldColor
                If dgv Is dgvTimeSchedule Then dgvDateSchedule.CurrentRow.Cells("CheckColumn").Value = CheckTimeSchedule()
            Else
                ' Undoing an Add removes the row at RowIndex; any other row edit is undone by
                ' reinserting an empty row there and refilling it.
                If UndoData(i).RowEdit = UndoRedoEX.RowEditType.Add Then
                    '行追加の取消は行削除
                    dgv.Rows.RemoveAt(UndoData(i).RowIndex)

                Else

                    '行入れ替え
                    dgv.Rows.Insert(UndoData(i).RowIndex)
                    dgv.Rows(UndoData(i).RowIndex).Cells("ScheduleColumn").Value = UndoData(i).OldValue
                    dgv.Rows(UndoData(i).RowIndex).Cells("ScheduleColumn").Style.ForeColor = UndoData(i).OldColor
                    ' NewValue acts as a row offset: date, date colour, check, diary and Tag are
                    ' copied from the row at RowIndex + NewValue, while the schedule text and
                    ' colour come from OldValue and OldColor. Example: RowIndex 4 and NewValue 1
                    ' copy from row 5, the row that the insert pushed down.
                    dgv.Rows(UndoData(i).RowIndex).Cells("DateColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DateColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Cells("DateColumn").Style.ForeColor = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DateColumn").Style.ForeColor
                    dgv.Rows(UndoData(i).RowIndex).Cells("CheckColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("CheckColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Cells("DiaryColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DiaryColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Tag = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Tag 'TodoCheckUpdate時の判定のため

                End If

            End If
            i -= 1

        End While

        ' All three stores are rewritten, since one group may touch any grid.
        WriteDateSchedule()
        WriteTimeSchedule()
        WriteMemo()
        ' The caret goes back to the group's first entry (i + 1) in the last grid handled, and the
        ' memo grid keeps its current cell. If that row is gone, for example RowIndex 7 with only
        ' 6 rows left, the last row (index 5) is used.
        If dgv Is dgvMemo Then
        ElseIf UndoData(i + 1).RowIndex <= dgv.Rows.Count - 1 Then
            dgv.CurrentCell = dgv.Rows(UndoData(i + 1).RowIndex).Cells(UndoData(i + 1).ColumnIndex)
        Else
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(UndoData(i + 1).ColumnIndex)
        End If

        UndoLength = i + 1

    End Sub

    ''' <summary>
    ''' Redo replays the group that starts at UndoLength, oldest-first, while entries carry the
    ''' current UndoIndex, which Undo left equal to that group's stamp. UndoIndex is raised only
    ''' after the replay. Nothing happens once UndoLength equals UndoData.Length, meaning every
    ''' recorded entry is applied.
    ''' </summary>
    Private Sub tsbtnRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRedo.Click

        If UndoData Is Nothing Then Exit Sub

        If UndoLength = UndoData.Length Then Exit Sub

        '--- UND/REDOの値を設定 ---
        Dim dgv As DataGridViewEX
        Dim i As Integer = UndoLength
        dgv = Nothing
        While i < UndoData.Length AndAlso UndoData(i).UndoIndex = UndoIndex
            If UndoData(i).ViewName = dgvDateSchedule.Name Then
                dgv = dgvDateSchedule
            ElseIf UndoData(i).ViewName = dgvTimeSchedule.Name Then
                dgv = dgvTimeSchedule
            Else
                dgv = dgvMemo
            End If

            If UndoData(i).RowEdit = UndoRedoEX.RowEditType.None Then
                If dgv Is dgvTimeSchedule Then dgvDateSchedule.CurrentCell = dgvDateSchedule.Rows(UndoData(i).DateScheduleIndex).Cells("ScheduleColumn")
                ' Cell entries take NewValue and NewColor, the counterpart of Undo's old values.
                dgv.Rows(UndoData(i).RowIndex).Cells(UndoData(i).ColumnIndex).Value = UndoData(i).NewValue
                dgv.Rows(UndoData(i).RowIndex).Cells(UndoData(i).ColumnIndex).Style.ForeColor = UndoData(i).NewColor
                If dgv Is dgvTimeSchedule Then dgvDateSchedule.CurrentRow.Cells("CheckColumn").Value = CheckTimeSchedule()
            Else

                ' Replaying an Add reinserts and refills the row the way Undo restores a deleted
                ' one, but its Tag comes from the row above (RowIndex - 1); replaying any other
                ' row edit removes the row.
                If UndoData(i).RowEdit = UndoRedoEX.RowEditType.Add Then

                    '行追加
                    dgv.Rows.Insert(UndoData(i).RowIndex)
                    dgv.Rows(UndoData(i).RowIndex).Cells("ScheduleColumn").Value = UndoData(i).OldValue
                    dgv.Rows(UndoData(i).RowIndex).Cells("ScheduleColumn").Style.ForeColor = UndoData(i).OldColor
                    dgv.Rows(UndoData(i).RowIndex).Cells("DateColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DateColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Cells("DateColumn").Style.ForeColor = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DateColumn").Style.ForeColor
                    dgv.Rows(UndoData(i).RowIndex).Cells("CheckColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("CheckColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Cells("DiaryColumn").Value = dgv.Rows(UndoData(i).RowIndex + UndoData(i).NewValue).Cells("DiaryColumn").Value
                    dgv.Rows(UndoData(i).RowIndex).Tag = dgv.Rows(UndoData(i).RowIndex - 1).Tag 'TodoCheckUpdate時の判定のため

                Else

                    '行削除
                    dgv.Rows.RemoveAt(UndoData(i).RowIndex)

                End If


            End If
            i += 1

        End While

        WriteDateSchedule()
        WriteTimeSchedule()
        WriteMemo()
        UndoIndex += 1
        ' The caret is placed as in Undo, here from the group's last entry (i - 1).
        If dgv Is dgvMemo Then
        ElseIf UndoData(i - 1).RowIndex <= dgv.Rows.Count - 1 Then
            dgv.CurrentCell = dgv.Rows(UndoData(i - 1).RowIndex).Cells(UndoData(i - 1).ColumnIndex)
        Else
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(UndoData(i - 1).ColumnIndex)
        End If

        UndoLength = i '配列i番目の手前そこはスキップ

    End Sub

    ''' <summary>
    ''' Cut runs Copy first, so the text reaches the clipboard even when clearing is then refused.
    ''' Clearing happens only in a ScheduleColumn or anywhere in the memo grid, and the cleared cell
    ''' is recorded with an empty value and black.
    ''' </summary>
    Private Sub tsbtnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCut.Click

        Dim dgv As DataGridView = cmsMenu.Tag

        tsbtnCopy.PerformClick()

        If dgv.Columns(dgv.CurrentCell.ColumnIndex).Name <> "ScheduleColumn" And dgv IsNot dgvMemo Then Exit Sub

        SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, "", Color.Black)
        ' UndoIndex advances after the entry is recorded, so this single change is its own group
        ' and the next edit gets a new stamp.
        UndoIndex += 1

        dgv.CurrentCell.Value = ""
        ' Only the store of the edited grid is rewritten.
        If dgv Is dgvDateSchedule Then
            WriteDateSchedule()
        ElseIf dgv Is dgvTimeSchedule Then
            WriteTimeSchedule()
        Else
            WriteMemo()
        End If

    End Sub

    ''' <summary>
    ''' Copy leaves the clipboard untouched for an empty cell. In the date schedule, the Check and
    ''' Diary columns are never copied.
    ''' </summary>
    Private Sub tsbtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCopy.Click

        Dim dgv As DataGridView = cmsMenu.Tag

        If Convert.ToString(dgv.CurrentCell.Value) = "" Then Exit Sub

        If (dgv Is dgvDateSchedule) AndAlso (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "CheckColumn" Or dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "DiaryColumn") Then Exit Sub

        Clipboard.SetDataObject(Convert.ToString(dgv.CurrentCell.Value))

    End Sub

    ''' <summary>
    ''' Paste accepts clipboard text only into a ScheduleColumn or a column whose name contains
    ''' MemoColumn. The recorded colour is the cell's current ForeColor, so only the text changes.
    ''' </summary>
    Private Sub tsbtnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPaste.Click

        Dim dgv As DataGridView = cmsMenu.Tag
        Dim str As String

        If Clipboard.ContainsText = False Then Exit Sub

        If dgv.Columns(dgv.CurrentCell.ColumnIndex).Name <> "ScheduleColumn" And dgv.Columns(dgv.CurrentCell.ColumnIndex).Name.Contains("MemoColumn") = False Then Exit Sub

        str = Clipboard.GetText

        SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, str, dgv.CurrentCell.Style.ForeColor)
        UndoIndex += 1

        dgv.CurrentCell.Value = str
        If dgv Is dgvDateSchedule Then
            WriteDateSchedule()
        ElseIf dgv Is dgvTimeSchedule Then
            WriteTimeSchedule()
        Else
            WriteMemo()
        End If

    End Sub

    ''' <summary>
    ''' Clear blanks the cell and records black as its colour, like Cut but without touching the
    ''' clipboard.
    ''' </summary>
    Private Sub tsbtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnClear.Click

        Dim dgv As DataGridView = cmsMenu.Tag

        ' Clear acts only where the menu enables it: ScheduleColumn, the MemoColumn cells and the due date.
        Dim ColumnName As String = dgv.Columns(dgv.CurrentCell.ColumnIndex).Name
        If ColumnName <> "ScheduleColumn" And ColumnName.Contains("MemoColumn") = False And ColumnName <> "LimitColumn" Then Exit Sub

        SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, "", Color.Black)
        UndoIndex += 1

        dgv.CurrentCell.Value = ""
        If dgv Is dgvDateSchedule Then
            WriteDateSchedule()
        ElseIf dgv Is dgvTimeSchedule Then
            WriteTimeSchedule()
        Else
            WriteMemo()
        End If

    End Sub

    ''' <summary>
    ''' DialogFlag stays true while the day-count window is shown.
    ''' </summary>
    Private Sub tsbtnDayCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDayCount.Click

        Dim msg As String
        Dim title As String = DAYCOUNT_TITLE

        DialogFlag = True

        If Settings.Instance.WindowTitleFlag Then title = Settings.Instance.WindowTitle
        ' The message is FrontText, the count and BackText joined by spaces; for example, front
        ' "A", count 12 and back "B" give "A 12 B". The title is WindowTitle when WindowTitleFlag
        ' is set, otherwise DAYCOUNT_TITLE.
        msg = Settings.Instance.FrontText & " " & GetDayCount(Settings.Instance.StartDate, Settings.Instance.MinusCount, Settings.Instance.FirstDayCount) & " " & Settings.Instance.BackText

        ShowDayCount(title, msg, Settings.Instance.ViewStyle)

        DialogFlag = False

    End Sub

    Private Sub tsbtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPreview.Click

        ' TopMost is dropped while the preview runs, then restored from Settings; the form is
        ' reactivated and its position reapplied.
        Me.TopMost = False
        cmsPreview.PerformClick()
        Me.TopMost = Settings.Instance.TopMost
        Me.Activate()
        SetFormShowPosition()

    End Sub

    Private Sub tsbtnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnLog.Click

        Dim dlg As New dlgLog
        dlg.ShowDialog()

    End Sub

    Private Sub tsbtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnHelp.Click

        LoadHelp()

    End Sub

    Private Sub tsbtn_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCut.MouseHover, tsbtnCopy.MouseHover, tsbtnPaste.MouseHover, tsbtnClear.MouseHover, tsbtnUndo.MouseHover, tsbtnRedo.MouseHover, tsbtnHelp.MouseHover, tsbtnDayCount.MouseHover, tsbtnPreview.MouseHover, tsbtnLog.MouseHover

        Dim tsbtn As ToolStripButton
        Dim pos As Drawing.Point
        Dim margine As Integer

        ' The first hover creates the ToolTip, owned by components so it is disposed with the form;
        ' later hovers reuse it.
        If tt Is Nothing Then tt = New ToolTip(components)

        ' The hovered button's own Text becomes the tip. The pointer is converted to tsInfo2
        ' client coordinates because the tip is anchored to tsInfo2.
        tsbtn = CType(sender, ToolStripButton)
        pos = tsInfo2.PointToClient(MousePosition)

        ' The tip is drawn 20 px below the pointer, or 20 px above it when the toolbar is docked
        ' at the bottom (ToolbarDock 1), and shown for 5000 ms.
        margine = 20

        If Settings.Instance.ToolbarDock = 1 Then margine *= -1

        tt.Show(tsbtn.Text, tsInfo2, pos.X, pos.Y + margine, 5000)

    End Sub

    Private Sub tsbtn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCut.MouseLeave, tsbtnCopy.MouseLeave, tsbtnPaste.MouseLeave, tsbtnClear.MouseLeave, tsbtnUndo.MouseLeave, tsbtnRedo.MouseLeave, tsbtnHelp.MouseLeave, tsbtnDayCount.MouseLeave, tsbtnPreview.MouseLeave, tsbtnLog.MouseLeave

        ' Hide is attempted only once a tip has been created by a hover.
        If tt Is Nothing = False Then tt.Hide(tsInfo2)

    End Sub

#End Region

#Region "イベントプロシージャ - 当番表 -"

    ''' <summary>
    ''' The grid that last received a cell becomes cmsMenu.Tag, and toolbar edits act on that grid
    ''' even when clicked from the toolbar.
    ''' </summary>
    Private Sub DataGridView_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDateSchedule.CellEnter, dgvTimeSchedule.CellEnter, dgvMemo.CellEnter

        Dim dgv As DataGridView = CType(sender, DataGridView)
        cmsMenu.Tag = dgv

    End Sub

#End Region

#Region "イベントプロシージャ - コンテキストメニュー -"

    ''' <summary>
    ''' Opening fits the menu to the grid under the pointer. It focuses the grid and hit-tests the
    ''' pointer, cancelling when no cell is hit (headers and empty space give -1). Otherwise it
    ''' makes that cell current so the commands act on it, then shows or enables items per grid and
    ''' column.
    ''' </summary>
    Private Sub cmsMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMenu.Opening

        Dim mnu As ContextMenuStrip = CType(sender, ContextMenuStrip)
        Dim dgv As DataGridViewEX = CType(mnu.SourceControl, DataGridViewEX)
        dgv.Select()

        Dim pt As Point = dgv.PointToClient(MousePosition)
        Dim ht As DataGridView.HitTestInfo = dgv.HitTest(pt.X, pt.Y)

        If ht.RowIndex < 0 Or ht.ColumnIndex < 0 Then
            e.Cancel = True
            Exit Sub
        End If

        dgv.CurrentCell = dgv.Rows(ht.RowIndex).Cells(ht.ColumnIndex)

        If dgv Is dgvDateSchedule Then
            '日付スケジュール
            cmsCut.Enabled = (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "ScheduleColumn")
            ' In the date schedule, only the first three columns allow Copy.
            cmsCopy.Enabled = (dgv.CurrentCell.ColumnIndex < 3)
            cmsPaste.Enabled = Clipboard.ContainsText And (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "ScheduleColumn")
            cmsSearch.Visible = True
            cmsColor.Enabled = cmsCut.Enabled
            cmsClear.Enabled = cmsCut.Enabled

            cmsUp.Visible = False
            cmsDown.Visible = False
            cmsRowInsert.Visible = True
            cmsRowDelete.Visible = True
            ' A date-schedule row may be deleted only when a neighbouring row has the same
            ' DateColumn value, so each date keeps at least one row. Example: dates A, A, B let
            ' rows 0 and 1 be deleted but not row 2.
            If dgv.CurrentRow.Index <> 0 AndAlso dgv.CurrentRow.Cells("DateColumn").Value = dgv.Rows(dgv.CurrentRow.Index - 1).Cells("DateColumn").Value Then
                cmsRowDelete.Enabled = True
            ElseIf dgv.CurrentRow.Index <> dgv.Rows.Count - 1 AndAlso dgv.CurrentRow.Cells("DateColumn").Value = dgv.Rows(dgv.CurrentRow.Index + 1).Cells("DateColumn").Value Then
                cmsRowDelete.Enabled = True
            Else
                cmsRowDelete.Enabled = False
            End If

            cmsInsert.Visible = False
            cmsDelete.Visible = False
            cmsMemoOrder.Visible = False
            cmsEdit.Visible = False

        ElseIf dgv Is dgvTimeSchedule Then
            '時間別スケジュール
            cmsCut.Enabled = (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "ScheduleColumn")
            cmsCopy.Enabled = True
            cmsPaste.Enabled = Clipboard.ContainsText And (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name = "ScheduleColumn")
            cmsSearch.Visible = False
            cmsColor.Enabled = cmsCut.Enabled
            cmsClear.Enabled = cmsCut.Enabled

            cmsUp.Visible = False
            cmsDown.Visible = False
            cmsRowInsert.Visible = False
            cmsRowDelete.Visible = False
            cmsInsert.Visible = False
            cmsDelete.Visible = False

            cmsMemoOrder.Visible = False
            cmsEdit.Visible = False

        ElseIf dgv Is dgvMemo Then

            ' In the memo grid, Cut and Clear work on the two memo columns and LimitColumn; Color
            ' works only on the two memo columns.
            cmsCut.Enabled = (dgv.CurrentCell.ColumnIndex = dgv.Columns("MemoColumn1").Index) Or (dgv.CurrentCell.ColumnIndex = dgv.Columns("MemoColumn2").Index) Or (dgv.CurrentCell.ColumnIndex = dgv.Columns("LimitColumn").Index)
            cmsCopy.Enabled = (dgv.CurrentCell.ColumnIndex <> dgv.Columns("TodoCheckColumn").Index) And (dgv.CurrentCell.ColumnIndex <> dgv.Columns("IconColumn").Index)
            cmsPaste.Enabled = Clipboard.ContainsText And (dgv.Columns(dgv.CurrentCell.ColumnIndex).Name.Contains("MemoColumn"))
            cmsSearch.Visible = False
            cmsColor.Enabled = (dgv.CurrentCell.ColumnIndex = dgv.Columns("MemoColumn1").Index) Or (dgv.CurrentCell.ColumnIndex = dgv.Columns("MemoColumn2").Index)
            cmsClear.Enabled = cmsCut.Enabled


            cmsUp.Visible = True
            ' Up is disabled on the first row and Down on the last.
            cmsUp.Enabled = (dgv.CurrentCell.RowIndex <> 0)
            cmsDown.Visible = True
            cmsDown.Enabled = (dgv.CurrentCell.RowIndex <> dgv.Rows.Count - 1)
            cmsRowInsert.Visible = Settings.Instance.TodoMode Or Settings.Instance.ShowTarget
            cmsRowDelete.Visible = Settings.Instance.TodoMode Or Settings.Instance.ShowTarget
            cmsRowDelete.Enabled = True
            cmsInsert.Visible = Not (Settings.Instance.TodoMode Or Settings.Instance.ShowTarget)
            cmsDelete.Visible = Not (Settings.Instance.TodoMode Or Settings.Instance.ShowTarget)
            cmsDelete.Enabled = True
            If Settings.Instance.TodoMode Or Settings.Instance.ShowTarget Then
                cmsRowInsert.Enabled = False
                For Each dgvRow As DataGridViewRow In dgv.Rows
                    Dim str As String = ""
                    For c As Integer = 0 To dgv.Columns.Count - 1
                        If dgv.Columns("IndexColumn").Index = c Or dgv.Columns("TodoCheckColumn").Index = c Or dgv.Columns("IconColumn").Index = c Then Continue For
                        str &= Convert.ToString(dgvRow.Cells(c).FormattedValue)
                    Next
                    If str = "" Then cmsRowInsert.Enabled = True : Exit For
                Next
            Else
                ' Otherwise Insert is enabled only when some row is empty in the current column.
                cmsInsert.Enabled = False
                For Each dgvRow As DataGridViewRow In dgv.Rows
                    If dgvRow.Cells(dgv.CurrentCell.ColumnIndex).FormattedValue = "" Then cmsInsert.Enabled = True : Exit For
                Next
            End If
            cmsMemoOrder.Visible = True
            cmsEdit.Visible = Settings.Instance.ShowTarget
        End If

    End Sub

    ''' <summary>
    ''' Closing restores these items to enabled or visible; Opening sets them again each time the
    ''' menu opens.
    ''' </summary>
    Private Sub cmsMenu_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles cmsMenu.Closing

        cmsSearch.Visible = True
        cmsCut.Enabled = True
        cmsCopy.Enabled = True
        cmsPaste.Enabled = True
        cmsUp.Enabled = True
        cmsDown.Enabled = True

    End Sub

    ''' <summary>
    ''' The context items forward to the toolbar buttons, so both use the same undo and save
    ''' handling.
    ''' </summary>
    Private Sub cmsCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCut.Click

        tsbtnCut.PerformClick()

    End Sub

    Private Sub cmsCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsCopy.Click

        tsbtnCopy.PerformClick()

    End Sub

    Private Sub cmsPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsPaste.Click

        tsbtnPaste.PerformClick()

    End Sub


    ''' <summary>
    ''' Search runs modally over the date-schedule grid, with DialogFlag true meanwhile.
    ''' </summary>
    Private Sub cmsSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSearch.Click

        DialogFlag = True
        Dim dlg As New dlgSearch(dgvDateSchedule)
        dlg.ShowDialog(Me)
        DialogFlag = False

    End Sub

    ''' <summary>
    ''' The clicked item's Text is read as a colour name through Color.FromName. Empty cells are
    ''' left alone. The undo entry's new value is the unchanged text with the new colour, so this
    ''' step concerns colour only.
    ''' </summary>
    Private Sub cmsColorName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem
        Dim dgv As DataGridView
        Dim col As Color

        mnu = CType(sender, ToolStripMenuItem)
        dgv = CType(cmsMenu.Tag, DataGridView)

        If Convert.ToString(dgv.CurrentCell.Value) = "" Then Exit Sub

        col = Color.FromName(mnu.Text)

        SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, Convert.ToString(dgv.CurrentCell.Value), col)
        UndoIndex += 1

        dgv.CurrentCell.Style.ForeColor = col

        If dgv Is dgvDateSchedule Then
            WriteDateSchedule()
        ElseIf dgv Is dgvTimeSchedule Then
            WriteTimeSchedule()
        Else
            WriteMemo()
        End If

    End Sub

    Private Sub cmsClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsClear.Click

        tsbtnClear.PerformClick()

    End Sub

#End Region

End Class
