' Context-menu handlers that move, insert and delete entries in the memo grid and the
' date-schedule grid, acting on whichever grid cmsMenu.Tag holds. Memo edits never change the row
' count. Up/down, row insert and row delete copy cell values and fore colours between existing
' rows, so an insert consumes a blank row and a delete leaves a blank last row. Each cell write is
' preceded by SetUndoTypeNone with the target cell and its incoming value and colour, while the
' cell still holds the old one. After all writes the grid is saved with WriteMemo or
' WriteDateSchedule and UndoIndex advances once. The row-level memo branches then call
' SetdgvMemoIndex.
Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

#Region "Menu"

    Private Sub cmsUp_Click(sender As System.Object, e As System.EventArgs) Handles cmsUp.Click
        Dim dgv As DataGridView

        ' cmsMenu.Tag holds the grid the menu was opened on; moving up acts only on dgvMemo, and
        ' any other grid returns with nothing changed.
        dgv = CType(cmsMenu.Tag, DataGridView)

        If dgv IsNot dgvMemo Then
            Exit Sub
        End If

        ' Row 0 has no row above to swap with, so returning here keeps RowIndex - 1 from reaching
        ' -1.
        If dgv.CurrentCell.RowIndex = 0 Then
            Exit Sub
        End If
        If Settings.Instance.TodoMode Or Settings.Instance.ShowTarget Then
            Dim tempcolor As Color
            Dim tempval As String
            For i As Integer = 0 To dgv.Columns.Count - 1
                tempval = Convert.ToString(dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value)
                ' For the check column, tempval holds FormattedValue instead of the raw Value, and
                ' that string is what gets written into the row above.
                If i = dgv.Columns("TodoCheckColumn").Index Then
                    tempval = Convert.ToString(dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).FormattedValue)
                End If
                tempcolor = dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor
                SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, i, CStr(dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Value), dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Style.ForeColor)
                dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Value
                dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Style.ForeColor

                ' tempval and tempcolor were captured before the current row was overwritten.
                ' Reading the current row here would instead copy the row above into both rows.
                SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex - 1, i, tempval, tempcolor)
                dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Value = tempval
                dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(i).Style.ForeColor = tempcolor
            Next
            ' The selection follows the moved content, so repeated Up clicks keep moving the same
            ' entry: an entry at row 5 swaps with row 4 and the selection lands on row 4.
            dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex)
        Else
            Dim tempval As String
            Dim tempcolor As Color
            tempval = Convert.ToString(dgv.CurrentCell.Value)
            tempcolor = dgv.CurrentCell.Style.ForeColor
            ' Same swap restricted to the current column: cells (r, c) and (r-1, c) exchange value
            ' and fore colour.
            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, CStr(dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Value), dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor)
            dgv.CurrentCell.Value = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Value
            dgv.CurrentCell.Style.ForeColor = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor

            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex - 1, dgv.CurrentCell.ColumnIndex, tempval, tempcolor)
            dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Value = tempval
            dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = tempcolor

            dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex - 1).Cells(dgv.CurrentCell.ColumnIndex)
        End If
        ' Saving, advancing UndoIndex and renumbering happen once, after every SetUndoTypeNone
        ' call of this action.
        WriteMemo()

        UndoIndex = UndoIndex + 1
        SetdgvMemoIndex()

    End Sub

    Private Sub cmsDown_Click(sender As System.Object, e As System.EventArgs) Handles cmsDown.Click
        Dim dgv As DataGridView

        dgv = CType(cmsMenu.Tag, DataGridView)

        If dgv IsNot dgvMemo Then
            Exit Sub
        End If

        ' The last row, index Rows.Count - 1, has no row below to swap with.
        If dgv.CurrentCell.RowIndex = dgv.Rows.Count - 1 Then
            Exit Sub
        End If

        ' Mirror of the Up swap using RowIndex + 1; the check column again stores its
        ' FormattedValue.
        If Settings.Instance.TodoMode Or Settings.Instance.ShowTarget Then
            Dim tempcolor As Color
            Dim tempval As String
            For i As Integer = 0 To dgv.Columns.Count - 1
                tempval = Convert.ToString(dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value)
                If i = dgv.Columns("TodoCheckColumn").Index Then
                    tempval = Convert.ToString(dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).FormattedValue)
                End If
                tempcolor = dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor
                SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, i, CStr(dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Value), dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Style.ForeColor)
                dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Value
                dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Style.ForeColor

                SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex + 1, i, tempval, tempcolor)
                dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Value = tempval
                dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(i).Style.ForeColor = tempcolor
            Next
            ' The selection moves down with the entry, so a row at 3 ends at 4 with the cursor on
            ' it.
            dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex)
        Else
            Dim tempval As String
            Dim tempcolor As Color
            tempval = Convert.ToString(dgv.CurrentCell.Value)
            tempcolor = dgv.CurrentCell.Style.ForeColor
            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, CStr(dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Value), dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor)
            dgv.CurrentCell.Value = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Value
            dgv.CurrentCell.Style.ForeColor = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor

            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex + 1, dgv.CurrentCell.ColumnIndex, tempval, tempcolor)
            dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Value = tempval
            dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = tempcolor

            dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex + 1).Cells(dgv.CurrentCell.ColumnIndex)
        End If
        WriteMemo()
        UndoIndex = UndoIndex + 1
        SetdgvMemoIndex()
    End Sub

    Private Sub cmsRowInsert_Click(sender As System.Object, e As System.EventArgs) Handles cmsRowInsert.Click
        Dim dgv As DataGridView
        dgv = CType(cmsMenu.Tag, DataGridView)

        If dgv Is dgvDateSchedule Then
            ' The confirmation box, showing the current row's DateColumn value, only appears when
            ' Settings.Instance.ShowDialog is False; Cancel leaves the grid untouched.
            If Settings.Instance.ShowDialog = False Then
                If MessageBox.Show(Convert.ToString(dgv.CurrentRow.Cells("DateColumn").Value) & " に行を追加します。", "行の追加", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            ' Schedule rows are real rows: SetRowAdd is given the current index, and the undo
            ' entry records an Add at CurrentRow.Index + 1 after SetRowAdd has run.
            SetRowAdd(dgv.CurrentRow.Index)
            SetUndoTypeAddRemove(dgv, UndoRedoEX.RowEditType.Add, dgv.CurrentRow.Index + 1, -1)
            dgv.Refresh()
            WriteDateSchedule()


            UndoIndex = UndoIndex + 1
        ElseIf dgv Is dgvMemo Then
            ' Scans upward from the last row and stops at the first row whose text columns are all
            ' empty, so the bottom-most blank row is the slot the insert consumes. If no row is
            ' blank, nothing shifts, yet WriteMemo, UndoIndex and SetdgvMemoIndex still run.
            For MemoIndex As Integer = dgv.Rows.Count - 1 To 0 Step -1
                Dim tempval As String = ""
                For i As Integer = 0 To dgvMemo.Columns.Count - 1
                    If dgv.Columns("IndexColumn").Index = i Or dgvMemo.Columns("TodoCheckColumn").Index = i Or dgvMemo.Columns("IconColumn").Index = i Then
                    Else
                        tempval = tempval & Convert.ToString(dgv.Rows(MemoIndex).Cells(i).FormattedValue)
                    End If
                Next

                If tempval = "" Then
                    ' When the blank row is below the current one, rows from the current row to
                    ' MemoIndex - 1 move down one. The loop walks bottom-up so each row is copied
                    ' before it is overwritten. Example: current 3 and blank 7 copies 6→7, 5→6,
                    ' 4→5, 3→4.
                    If MemoIndex > dgv.CurrentRow.Index Then
                        For i2 As Integer = MemoIndex - 1 To dgv.CurrentCell.RowIndex Step -1
                            For j As Integer = 0 To dgvMemo.Columns.Count - 1
                                SetUndoTypeNone(dgvMemo, i2 + 1, j, CStr(dgv.Rows(i2).Cells(j).Value), dgv.Rows(i2).Cells(j).Style.ForeColor)
                                dgvMemo.Rows(i2 + 1).Cells(j).Value = dgv.Rows(i2).Cells(j).Value
                                dgvMemo.Rows(i2 + 1).Cells(j).Style.ForeColor = dgv.Rows(i2).Cells(j).Style.ForeColor
                            Next
                        Next
                        ' The freed current row is cleared: the check column becomes "False",
                        ' every other column including index and icon becomes "", and the fore
                        ' colour becomes black.
                        For i As Integer = 0 To dgvMemo.Columns.Count - 1
                            Dim setval As String = ""
                            If dgvMemo.Columns("TodoCheckColumn").Index = i Then
                                setval = "False"
                            End If
                            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, i, setval, Color.Black)
                            dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value = setval
                            dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor = Color.Black
                        Next
                    Else
                        ' When the blank row is at or above the current one, rows MemoIndex + 1
                        ' through the current row move up one, overwriting the blank row. Example:
                        ' blank 2 and current 5 copies 3→2, 4→3, 5→4. When the blank row is the
                        ' current row, this loop runs zero times and only the clearing below
                        ' happens.
                        For i2 As Integer = MemoIndex + 1 To dgv.CurrentCell.RowIndex
                            For j As Integer = 0 To dgvMemo.Columns.Count - 1
                                SetUndoTypeNone(dgv, i2 - 1, j, CStr(dgv.Rows(i2).Cells(j).Value), dgv.Rows(i2).Cells(j).Style.ForeColor)
                                dgv.Rows(i2 - 1).Cells(j).Value = dgv.Rows(i2).Cells(j).Value
                                dgv.Rows(i2 - 1).Cells(j).Style.ForeColor = dgv.Rows(i2).Cells(j).Style.ForeColor
                            Next
                        Next
                        For i As Integer = 0 To dgvMemo.Columns.Count - 1
                            Dim setval As String = ""
                            If dgvMemo.Columns("TodoCheckColumn").Index = i Then
                                setval = "False"
                            End If
                            SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, i, setval, Color.Black)
                            dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Value = setval
                            dgv.Rows(dgv.CurrentCell.RowIndex).Cells(i).Style.ForeColor = Color.Black
                        Next
                    End If
                    ' Only the first blank row found from the bottom is used.
                    Exit For
                End If

            Next
            WriteMemo()
            UndoIndex = UndoIndex + 1
            SetdgvMemoIndex()
        End If
    End Sub

    Private Sub cmsRowDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmsRowDelete.Click
        Dim dgv As DataGridView

        dgv = CType(cmsMenu.Tag, DataGridView)
        If dgv Is dgvDateSchedule Then
            ' Same confirmation rule as row insert, with the current row's DateColumn value shown
            ' and Cancel aborting.
            If Settings.Instance.ShowDialog = False Then
                If MessageBox.Show(Convert.ToString(dgv.CurrentRow.Cells("DateColumn").Value) & " の行を削除します。", "行の削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            ' referenceIndex is 1 unless the row is not the first and its DateColumn equals the
            ' row above's, in which case it is -1. The undo entry is recorded before RemoveAt,
            ' while the row still exists.
            Dim referenceIndex As Integer = 1
            If dgv.CurrentRow.Index <> 0 AndAlso dgv.CurrentRow.Cells("DateColumn").Value = dgv.Rows(dgv.CurrentRow.Index - 1).Cells("DateColumn").Value Then
                referenceIndex = -1
            End If
            SetUndoTypeAddRemove(dgv, UndoRedoEX.RowEditType.Remove, dgv.CurrentRow.Index, referenceIndex)
            dgv.Rows.RemoveAt(dgv.CurrentRow.Index)
            dgv.Refresh()
            WriteDateSchedule()


            UndoIndex = UndoIndex + 1
        ElseIf dgv Is dgvMemo Then
            ' Memo rows are not removed: every row below the current one is copied up one. With 10
            ' rows and row 4 current, rows 5..9 land in 4..8. On the last row this loop does not
            ' run.
            For i As Integer = dgv.CurrentRow.Index To dgv.Rows.Count - 2
                For j As Integer = 0 To dgv.Columns.Count - 1
                    SetUndoTypeNone(dgv, i, j, CStr(dgv.Rows(i + 1).Cells(j).Value), dgv.Rows(i + 1).Cells(j).Style.ForeColor)
                    dgv.Rows(i).Cells(j).Value = dgv.Rows(i + 1).Cells(j).Value
                    dgv.Rows(i).Cells(j).Style.ForeColor = dgv.Rows(i + 1).Cells(j).Style.ForeColor
                Next
            Next
            ' The vacated last row is reset to the same blank state row insert uses: check column
            ' "False", other columns "", black text.
            For i As Integer = 0 To dgv.Columns.Count - 1
                Dim setval As String = ""
                If dgvMemo.Columns("TodoCheckColumn").Index = i Then
                    setval = "False"
                End If
                SetUndoTypeNone(dgv, dgv.Rows.Count - 1, i, setval, Color.Black)
                dgv.Rows(dgv.Rows.Count - 1).Cells(i).Value = setval
                dgv.Rows(dgv.Rows.Count - 1).Cells(i).Style.ForeColor = Color.Black
            Next
            WriteMemo()
            UndoIndex = UndoIndex + 1
            SetdgvMemoIndex()
        End If
    End Sub

    ''' <summary>
    ''' Cell-level counterpart of row insert: only the current column shifts. It acts on whichever
    ''' grid cmsMenu.Tag holds, since no grid check is made.
    ''' </summary>
    Private Sub cmsInsert_Click(sender As System.Object, e As System.EventArgs) Handles cmsInsert.Click
        Dim dgv As DataGridView

        dgv = CType(cmsMenu.Tag, DataGridView)

        ' Finds the bottom-most row whose cell in the current column has an empty formatted value.
        ' If there is none, nothing moves, but the memo is still written and UndoIndex still
        ' advances.
        For i As Integer = dgv.Rows.Count - 1 To 0 Step -1
            If dgv.Rows(i).Cells(dgv.CurrentCell.ColumnIndex).FormattedValue = "" Then
                ' The shift directions match row insert, restricted to one column. A blank cell
                ' below pushes cells down; a blank cell at or above pulls cells up. Either way the
                ' current cell ends as "" in black.
                If i > dgv.CurrentRow.Index Then
                    For i2 As Integer = i - 1 To dgv.CurrentCell.RowIndex Step -1
                        Dim tempval As String
                        Dim tempcolor As Color
                        tempval = CStr(dgv.Rows(i2).Cells(dgv.CurrentCell.ColumnIndex).Value)
                        tempcolor = dgv.Rows(i2).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor
                        SetUndoTypeNone(dgv, i2 + 1, dgv.CurrentCell.ColumnIndex, tempval, tempcolor)
                        dgv.Rows(i2 + 1).Cells(dgv.CurrentCell.ColumnIndex).Value = tempval
                        dgv.Rows(i2 + 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = tempcolor
                    Next
                    SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, "", Color.Black)

                    dgv.Rows(dgv.CurrentCell.RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Value = ""
                    dgv.Rows(dgv.CurrentCell.RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = Color.Black



                Else
                    For i2 As Integer = i + 1 To dgv.CurrentCell.RowIndex
                        Dim tempval As String
                        Dim tempcolor As Color
                        tempval = CStr(dgv.Rows(i2).Cells(dgv.CurrentCell.ColumnIndex).Value)
                        tempcolor = dgv.Rows(i2).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor
                        SetUndoTypeNone(dgv, i2 - 1, dgv.CurrentCell.ColumnIndex, tempval, tempcolor)
                        dgv.Rows(i2 - 1).Cells(dgv.CurrentCell.ColumnIndex).Value = tempval
                        dgv.Rows(i2 - 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = tempcolor
                    Next
                    SetUndoTypeNone(dgv, dgv.CurrentCell.RowIndex, dgv.CurrentCell.ColumnIndex, "", Color.Black)

                    dgv.Rows(dgv.CurrentCell.RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Value = ""
                    dgv.Rows(dgv.CurrentCell.RowIndex).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = Color.Black
                End If
                Exit For
            End If
        Next
        ' WriteMemo is called whatever grid was targeted, and SetdgvMemoIndex is not called here.
        WriteMemo()
        UndoIndex = UndoIndex + 1
    End Sub

    ''' <summary>
    ''' Cell-level counterpart of row delete: only the current column moves, on whichever grid
    ''' cmsMenu.Tag holds.
    ''' </summary>
    Private Sub cmsDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmsDelete.Click
        Dim dgv As DataGridView

        dgv = CType(cmsMenu.Tag, DataGridView)

        ' Values below the current cell in its column move up one. In a 10-row grid with row 4
        ' current, rows 5..9 are copied into 4..8. From the last row the loop does not run.
        For i As Integer = dgv.CurrentRow.Index To dgv.Rows.Count - 2
            Dim tempval As String
            Dim tempcolor As Color
            tempval = CStr(dgv.Rows(i + 1).Cells(dgv.CurrentCell.ColumnIndex).Value)
            tempcolor = dgv.Rows(i + 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor
            SetUndoTypeNone(dgv, i, dgv.CurrentCell.ColumnIndex, tempval, tempcolor)
            dgv.Rows(i).Cells(dgv.CurrentCell.ColumnIndex).Value = tempval
            dgv.Rows(i).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = tempcolor
        Next
        ' The last row's cell in this column is cleared to "" with black text, so the column keeps
        ' its length.
        SetUndoTypeNone(dgv, dgv.Rows.Count - 1, dgv.CurrentCell.ColumnIndex, "", Color.Black)
        dgv.Rows(dgv.Rows.Count - 1).Cells(dgv.CurrentCell.ColumnIndex).Value = ""
        dgv.Rows(dgv.Rows.Count - 1).Cells(dgv.CurrentCell.ColumnIndex).Style.ForeColor = Color.Black
        WriteMemo()
        UndoIndex = UndoIndex + 1
    End Sub

#End Region

End Class
