' A DataGridView subclass fixes a headerless, single-selection grid layout in its constructor and
' then adjusts keyboard navigation, draws cells itself and normalises cell values after edits.
' When IsMono is true, several handlers correct scrolling and keep the current cell out of hidden
' columns. Painting merges runs of equal values in the date columns and redraws coloured text in
' the current row on the selection colour. Several branches depend on the grid's Name ("dgvMemo",
' "dgvDateSchedule") and on Settings.Instance flags. The icon column and icon cell classes turn a
' string value, read up to its first "|", into a small shell icon, or into a resource image when
' the value is empty or the lookup fails.
Imports System.Runtime.InteropServices

Public Class DataGridViewEX
    Inherits DataGridView

    ''' <summary>
    ''' Backing field for CellMoveVertical. True lets Enter take the grid's own handling; False
    ''' makes ProcessDataGridViewKey send Enter to ProcessTabKey, so it moves sideways like Tab.
    ''' </summary>
    Private _CellMoveVertical As Boolean = True

    Public Property CellMoveVertical() As Boolean
        Get
            Return _CellMoveVertical
        End Get
        Set(ByVal value As Boolean)
            _CellMoveVertical = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' Rows come only from code, because users cannot add, delete or resize rows here.
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToResizeRows = False
        Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
        Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RowHeadersVisible = False
        Me.ColumnHeadersVisible = False
        Me.ShowEditingIcon = False
        Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.MultiSelect = False
        ' The columns fill the width, but Mono counts hidden columns as shown and scrolls sideways to a
        ' current cell past them, up to this bar's Maximum; at 0 the date column stays in view.
        If IsMono Then Me.HorizontalScrollBar.Maximum = 0
    End Sub

    ' Mono raises CellContentClick, which ticks a check box, for any button; Windows for the left one only.
    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left OrElse Not IsMono Then MyBase.OnMouseClick(e)
    End Sub
    ''' <summary>
    ''' Returns True when the key has been consumed. The Left and Right edit branches skip the base
    ''' handling and fall through to the default return of False.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        Try
            ' Mono moves End, and Right, Tab and a sideways Enter on the last shown column, into a hidden
            ' column; they end the edit and stay on the last shown one.
            Dim last As Integer = Me.Columns.Cast(Of DataGridViewColumn).Last(Function(c) c.Visible).Index
            ' Tab always counts as onward. Enter counts only when CellMoveVertical is False.
            Dim onward As Boolean = e.KeyCode = Keys.Tab Or (e.KeyCode = Keys.Enter And Not Me.CellMoveVertical)
            ' End qualifies only outside edit mode, since it is never onward. For example, with
            ' columns 0 to 3 and column 3 hidden, last is 2, so Right or Tab on column 2 keeps the
            ' current cell on column 2.
            If IsMono AndAlso (onward Or Not Me.IsCurrentCellInEditMode) AndAlso (e.KeyCode = Keys.End Or ((e.KeyCode = Keys.Right Or onward) And Me.CurrentCell.ColumnIndex = last)) Then
                Me.EndEdit()
                Me.CurrentCell = Me.CurrentRow.Cells(last)
                Return True
            End If
            If Me.Name = "dgvMemo" And Settings.Instance.TodoMode = True Then
                If Not Me.CellMoveVertical And e.KeyCode = Keys.Enter Then
                    Return ProcessTabKey(e.KeyCode)
                Else
                    Return MyBase.ProcessDataGridViewKey(e)
                End If
            Else
                ' When the caret is already at the end of the text, Right only sets Handled. If
                ' the editor is not a text box, the cast throws and the Catch handles it.
                If Me.CurrentCell.IsInEditMode AndAlso e.KeyCode = Keys.Right Then
                    Dim textbox As DataGridViewTextBoxEditingControl = CType(Me.EditingControl, DataGridViewTextBoxEditingControl)
                    If textbox.SelectionStart = textbox.Text.Length Then
                        e.Handled = True
                    End If
                ElseIf Me.CurrentCell.IsInEditMode AndAlso e.KeyCode = Keys.Left Then
                    Dim textbox As DataGridViewTextBoxEditingControl = CType(Me.EditingControl, DataGridViewTextBoxEditingControl)
                    If textbox.SelectionStart = 0 Then
                        e.Handled = True
                    End If
                Else
                    ' Outside edit mode, or for other keys, Enter with CellMoveVertical False
                    ' moves like Tab; everything else goes to the base grid.
                    If Not Me.CellMoveVertical And e.KeyCode = Keys.Enter Then
                        Return ProcessTabKey(e.KeyCode)
                    Else
                        Return MyBase.ProcessDataGridViewKey(e)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception, such as no current cell, no visible column or a non-text editor,
            ' commits the edit and marks the key handled; the function then returns False.
            EndEdit()
            e.Handled = True
        End Try
    End Function

    Private Sub DataGridViewEX_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        ' Header cells leave before e.Handled is set, so the grid paints them itself.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

        If Me.Columns(e.ColumnIndex).Name = "DateColumn" Or Me.Columns(e.ColumnIndex).Name = "JapaneseLunisolarColumn" Then
            ' A date cell draws its content only when its value differs from the cell above. For
            ' example, the values "1日", "1日", "2日" show text in rows 0 and 2, while row 1 gets
            ' only background, border and selection.
            If e.RowIndex = 0 OrElse e.Value <> Me.Rows(e.RowIndex - 1).Cells(e.ColumnIndex).Value Then
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Else
                e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.Focus Or DataGridViewPaintParts.SelectionBackground)
            End If

            ' When the next row holds the same value, the bottom border is painted over in the
            ' cell's back colour, so a run of equal dates looks like one tall cell.
            If e.RowIndex < Me.Rows.Count - 1 AndAlso e.Value = Me.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value Then
                Using linePen As New Pen(e.CellStyle.BackColor)
                    e.Graphics.DrawLine(linePen, New Point(e.CellBounds.Left, e.CellBounds.Bottom - 1), New Point(e.CellBounds.Right - 2, e.CellBounds.Bottom - 1))
                End Using
            End If
        Else

            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

        End If

        If (Me.Columns(e.ColumnIndex).Name = "DateColumn") Or (Me.Columns(e.ColumnIndex).Name = "ScheduleColumn") Or (Me.Columns(e.ColumnIndex).Name.Contains("Memo")) Or Me.Columns(e.ColumnIndex).Name = "JapaneseLunisolarColumn" Then

            '他のセルをクリック入力時に日付を表示する
            If Me.Name <> "dgvMemo" And (Not Me.CurrentRow.Index.Equals(e.RowIndex)) Then
            '複数選択時のcurrentcellの文字表示を防止
            ElseIf Me.Name = "dgvMemo" And (Me.CurrentCell.RowIndex.Equals(e.RowIndex) And Me.CurrentCell.ColumnIndex.Equals(e.ColumnIndex)) = False Then
            'ローカル日付はsubtotal色なのでskip
            ElseIf (e.CellStyle.ForeColor = Color.Black) Or (e.CellStyle.ForeColor = SystemColors.ControlText) Then
            '月日付は週スケジュールの1行目なのでskip
            ElseIf Me.Name = "dgvDateSchedule" AndAlso e.RowIndex <> 0 AndAlso (e.Value = Me.Rows(e.RowIndex - 1).Cells("DateColumn").Value Or e.Value = Me.Rows(e.RowIndex - 1).Cells("JapaneseLunisolarColumn").Value) = True Then
            Else

                ' Only cells of these columns reach this point: those in the current row (the
                ' current cell for dgvMemo) whose fore colour is neither black nor ControlText,
                ' and, on dgvDateSchedule, only when the value is new. Their text is drawn again
                ' in that fore colour on SelectionBackColor, over what e.Paint drew.
                Dim rc As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height)
                If Me.Columns(e.ColumnIndex).Name = "MemoColumn1" And Not Settings.Instance.TodoMode Then
                    rc.Inflate(-1, -1)
                End If

                Dim tff As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter

                ' Left-aligned cells keep left alignment; every other alignment is drawn centred.
                If e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                    tff = TextFormatFlags.VerticalCenter
                End If

                TextRenderer.DrawText(e.Graphics,
                                e.Value,
                                e.CellStyle.Font,
                                rc,
                                e.CellStyle.ForeColor,
                                e.CellStyle.SelectionBackColor,
                                tff)
            End If
        End If

        '月切り替わり罫線
        If Settings.Instance.MonthlyLine And Me.Name = "dgvDateSchedule" Then
            ' The month is the DateColumn text before "月". For example, "4月30日" and "5月1日" give
            ' "4" and "5", so a 2-pixel black line marks the row's bottom in every column; the
            ' last row never gets one.
            If e.RowIndex < Me.Rows.Count - 1 AndAlso
                    Convert.ToString(Me.Rows(e.RowIndex).Cells("DateColumn").Value).Split("月")(0) <>
                    Convert.ToString(Me.Rows(e.RowIndex + 1).Cells("DateColumn").Value).Split("月")(0) Then
                Using linePen As New Pen(Color.Black, 2)
                    e.Graphics.DrawLine(linePen, New Point(e.CellBounds.Left, e.CellBounds.Bottom - 1), New Point(e.CellBounds.Right, e.CellBounds.Bottom - 1))
                End Using
            End If
        End If

        ' e.Paint has already drawn the cell, so the grid's default painting is suppressed.
        e.Handled = True
    End Sub

    Private Sub DataGridViewEX_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        ' Mono shows its last page from row Rows.Count - DisplayedRowCount(False) but leaves its scroll
        ' bar further down, and scrolls to the next current cell counting from the bar; it is set back.
        If Not IsMono Then Exit Sub
        Dim top As Integer = 0
        ' This sums the heights of visible rows above the first row of the last page. For example,
        ' with 30 rows of 20 pixels and 10 displayed, rows 0 to 19 give 400, and a bar value above
        ' 400 is set back to 400.
        For i As Integer = 0 To Me.Rows.Count - Me.DisplayedRowCount(False) - 1
            If Me.Rows(i).Visible Then top += Me.Rows(i).Height
        Next
        If Me.VerticalScrollBar.Value > top Then Me.VerticalScrollBar.Value = top
    End Sub

    Private Sub DataGridViewEX_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Me.RowsRemoved
        ' Mono's Rows.Clear shows the rows from the top again but leaves its scroll bar where it was.
        If IsMono AndAlso Me.Rows.Count = 0 Then Me.VerticalScrollBar.Value = 0
    End Sub

    Private Sub DataGridViewEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 anywhere in the grid calls LoadHelp.
        If e.KeyValue = Keys.F1 Then LoadHelp()
    End Sub

    Private Sub DataGridViewEX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Backspace clears Schedule and Memo cells through the editor. For LimitColumn it puts in
        ' today's date (in the picker's short format, which Mono's picker requires).
        If e.KeyChar <> ChrW(Keys.Back) Then Exit Sub
        ' BeginEdit(True) opens the editor with its text selected, and the text is then replaced.
        ' The cell value changes only when that edit is committed.
        If Me.Columns(Me.CurrentCell.ColumnIndex).Name = "ScheduleColumn" Or Me.Columns(Me.CurrentCell.ColumnIndex).Name.Contains("MemoColumn") Then
            Me.BeginEdit(True)
            Me.EditingControl.Text = ""
        ElseIf Me.Columns(Me.CurrentCell.ColumnIndex).Name = "LimitColumn" Then
            Me.BeginEdit(True)
            Me.EditingControl.Text = System.DateTime.Now.ToShortDateString()
        End If

    End Sub

    Private Sub DataGridViewEX_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Me.CellBeginEdit
        If Settings.Instance.TodoMode Then Exit Sub
        Me.CurrentCell.Style.BackColor = Settings.Instance.SelectionColor
        If Not ((Me.CurrentCell.Style.ForeColor = Color.Black) Or (Me.CurrentCell.Style.ForeColor = SystemColors.ControlText)) Then Exit Sub
        Me.CurrentCell.Style.ForeColor = Me.DefaultCellStyle.SelectionForeColor
    End Sub

    Private Sub DataGridViewEX_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellEndEdit
        Me.CurrentCell.Style.BackColor = Color.White
        If Me.CurrentCell.Style.ForeColor = Me.DefaultCellStyle.SelectionForeColor Then
            Me.CurrentCell.Style.ForeColor = Color.Black
        End If
    End Sub

    Private Sub DataGridViewEX_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellValueChanged
        If e.RowIndex = -1 Then Exit Sub
        ' Row moves and undo write check values as the text "True" or "False"; Mono's check box
        ' shows text as unchecked, so it is turned back into a Boolean.
        If Me.Columns(e.ColumnIndex).Name = "TodoCheckColumn" AndAlso TypeOf Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is String Then Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = (Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "True")
        If Me.Columns(e.ColumnIndex).Name = "TodoCheckColumn" Or Me.Columns(e.ColumnIndex).Name = "IconColumn" Then Exit Sub

        If Me.Columns(e.ColumnIndex).Name = "LimitColumn" Then
            ' Empty text becomes Nothing. Other text must parse as a date, or ToDateTime throws.
            ' A value that is already a date is left as it is, so the assignment does not raise
            ' this event again.
            Dim s As String = Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If s = "" Then
                Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
            ElseIf Not TypeOf Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is DateTime Then
                Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = System.Convert.ToDateTime(Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            End If
        Else
            ' Tabs are stripped because they separate columns in copied clipboard text. Check
            ' marks stay Boolean, since the text "True" is drawn unchecked.
            If Not TypeOf Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Boolean Then Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = System.Convert.ToString(Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value).Replace(vbTab, "")
        End If

        ' A LimitColumn value set to Nothing above converts to "" here, so it also falls through.
        If System.Convert.ToString(Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) <> "" Then Exit Sub

        '空白だった場合の通常カラー戻し
        Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Black

    End Sub

End Class

''' <summary>
''' The column takes DataGridViewIconCell as its template and copies its String value type, so its
''' cells hold text that is formatted into images.
''' </summary>
Public Class DataGridViewIconColumn
    Inherits DataGridViewImageColumn

    Public Sub New()
        Me.CellTemplate = New DataGridViewIconCell
        Me.ValueType = Me.CellTemplate.ValueType
    End Sub

End Class

Public Class DataGridViewIconCell
    Inherits DataGridViewImageCell

    ''' <summary>
    ''' These are flags for SHGetFileInfo; SHGFI_ICON with SHGFI_SMALLICON asks for a small icon
    ''' handle in hIcon.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Const SHGFI_SMALLICON As Integer = &H1

    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias _
    "SHGetFileInfo"(ByVal pszPath As String, ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, _
    ByVal uFlags As Integer) As IntPtr

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Marshal.SizeOf of this structure is passed as cbFileInfo, with fixed-length strings of 260
    ''' and 80 characters.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As IntPtr
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    Public Sub New()
        Me.ValueType = GetType(String)
    End Sub

    ''' <summary>
    ''' Nothing also equals "" here, so it gets the Edit image. Otherwise, only the text before the
    ''' first "|" is used as the path. For example, "a.txt|x" looks up "a.txt". Any exception during
    ''' the lookup returns IconError.
    ''' </summary>
    Protected Overloads Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        If value = "" Then
            Return My.Resources.Edit
        Else
            Try
                Dim ar() As String = value.Split("|")
                Dim nRet As IntPtr
                Dim psfi As New SHFILEINFO
                nRet = SHGetFileInfo(ar(0), 0, psfi, Marshal.SizeOf(psfi), _
                SHGFI_ICON Or SHGFI_SMALLICON)
                Dim MyIcon As System.Drawing.Icon = _
                System.Drawing.Icon.FromHandle(psfi.hIcon)
                ' The bitmap is a copy. The icon from FromHandle does not own the shell's handle,
                ' so the handle is destroyed here.
                Dim bmp As Bitmap = MyIcon.ToBitmap
                MyIcon.Dispose()
                DestroyIcon(psfi.hIcon)
                Return bmp
            Catch ex As Exception
                Return My.Resources.IconError
            End Try
        End If
    End Function

    ''' <summary>
    ''' New rows start with Nothing, which the formatting above shows as the Edit image.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return Nothing
        End Get
    End Property

End Class
