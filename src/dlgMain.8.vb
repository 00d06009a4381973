' Sets up and fills the main form's grids from data files under strPath: the time grid in hourly
' or half-hour rows, the memo grid, and the date grid. ReadDateSchedule ticks the days that have a
' time-schedule or diary file and loads Schedule.dat into the date rows through SetDateSchedule.
' Lines dated before the first shown day move to Log.dat, and logged lines from that day on move
' back into the grid. When anything moved, it rewrites both files, Schedule.dat through
' WriteDateSchedule. WriteTimeSchedule saves a day's time grid as one line per hour, and
' ReadTimeSchedule reads it back. The read methods index rows by position, so the grids must
' already hold the rows the matching Set method builds from the same Settings.
Imports System.IO

Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds 24 rows per hour slot count: one row per hour when ViewTimeIndex is 0, two half-hour
    ''' rows when it is 1. Rows outside ViewTime1 to ViewTime2 are hidden. The current cell is then
    ''' placed on the slot for the present time.
    ''' </summary>
    Private Sub SetdgvTimeSchedule()

        Me.dgvTimeSchedule.Rows.Clear()

        If Settings.Instance.InputMode Then Me.dgvTimeSchedule.ImeMode = Windows.Forms.ImeMode.[On]

        Me.dgvTimeSchedule.Columns("TimeColumn").Width = Settings.Instance.TimeColumnWidth
        Me.dgvTimeSchedule.Columns("ScheduleColumn").FillWeight = 100.0F

        ' ViewTimeIndex + 1 is the number of rows per hour, so this gives 24 or 48 rows; all row
        ' arithmetic below multiplies hours by it.
        Me.dgvTimeSchedule.Rows.Add(24 * (Settings.Instance.ViewTimeIndex + 1))

        ' In half-hour mode i steps 0, 2, 4, so i / 2 is a whole hour; for example i = 6 labels
        ' row 6 as 03:00 to 03:30 and row 7 as 03:30 to 04:00.
        For i As Integer = 0 To Me.dgvTimeSchedule.Rows.Count - 1 Step Settings.Instance.ViewTimeIndex + 1

            If Settings.Instance.ViewTimeIndex = 0 Then
                Me.dgvTimeSchedule.Rows(i).Cells("TimeColumn").Value = Format(i, "00") & ":00 ～ " & Format(i + 1, "00") & ":00"

            Else
                Me.dgvTimeSchedule.Rows(i).Cells("TimeColumn").Value = Format(i / 2, "00") & ":00 ～ " & Format(i / 2, "00") & ":30"
                Me.dgvTimeSchedule.Rows(i + 1).Cells("TimeColumn").Value = Format(i / 2, "00") & ":30 ～ " & Format(i / 2 + 1, "00") & ":00"

            End If
        Next

        ' Hides every row before hour ViewTime1; with ViewTime1 = 8 in half-hour mode that is rows
        ' 0 to 15.
        For i As Integer = 0 To Settings.Instance.ViewTime1 * (Settings.Instance.ViewTimeIndex + 1) - 1

            Me.dgvTimeSchedule.Rows(i).Visible = False

        Next

        ' Hides hour ViewTime2 and later, so ViewTime2 is exclusive; with ViewTime2 = 20 in
        ' half-hour mode rows 40 to 47 go.
        For i As Integer = Settings.Instance.ViewTime2 * (Settings.Instance.ViewTimeIndex + 1) To 24 * (Settings.Instance.ViewTimeIndex + 1) - 1
            Me.dgvTimeSchedule.Rows(i).Visible = False

        Next

        With Now

            ' If the present hour is shown, that hour's row becomes current, and in half-hour mode
            ' from minute 30 the row after it. Otherwise the first shown row, at hour ViewTime1,
            ' is used.
            If Me.dgvTimeSchedule.Rows(.Hour * (Settings.Instance.ViewTimeIndex + 1)).Visible Then
                Me.dgvTimeSchedule.CurrentCell = Me.dgvTimeSchedule.Rows(.Hour * (Settings.Instance.ViewTimeIndex + 1)).Cells("TimeColumn")

                If Settings.Instance.ViewTimeIndex = 1 And .Minute >= 30 Then
                    Me.dgvTimeSchedule.CurrentCell = Me.dgvTimeSchedule.Rows(Me.dgvTimeSchedule.CurrentCell.RowIndex + 1).Cells("TimeColumn")

                End If
            Else
                Me.dgvTimeSchedule.CurrentCell = Me.dgvTimeSchedule.Rows(Settings.Instance.ViewTime1 * (Settings.Instance.ViewTimeIndex + 1)).Cells("TimeColumn")

            End If

            ' Scrolls so the chosen row is at the top of the view.
            Me.dgvTimeSchedule.FirstDisplayedScrollingRowIndex = Me.dgvTimeSchedule.CurrentCell.RowIndex

        End With

        Me.dgvTimeSchedule.ContextMenuStrip = Me.cmsMenu

        Me.dgvTimeSchedule.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Me.dgvTimeSchedule.DefaultCellStyle.SelectionForeColor = GetForeColor()
        Me.dgvTimeSchedule.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

    End Sub
    ''' <summary>
    ''' Rebuilds the memo grid from Settings: which columns show, their widths and weights, the
    ''' number of rows, selection look and drag-and-drop. ReadMemo fills the rows made here.
    ''' </summary>
    Private Sub SetdgvMemo()

        Me.dgvMemo.Rows.Clear()

        If Settings.Instance.InputMode Then Me.dgvMemo.ImeMode = Windows.Forms.ImeMode.[On]
        Me.dgvMemo.Columns("TodoCheckColumn").Visible = Settings.Instance.TodoMode

        Me.dgvMemo.Columns("LimitColumn").Width = Settings.Instance.LimitColumnWidth
        Me.dgvMemo.Columns("LimitColumn").Visible = Settings.Instance.TodoMode

        Me.dgvMemo.Columns("MemoColumn1").FillWeight = Settings.Instance.MemoFillWeight
        ' The two memo columns split a total weight of 100; MemoFillWeight 60 leaves 40 for the
        ' second.
        Me.dgvMemo.Columns("MemoColumn2").FillWeight = 100.0F - Me.dgvMemo.Columns("MemoColumn1").FillWeight

        Me.dgvMemo.Columns("MemoColumn2").Visible = Settings.Instance.MultiColumns
        Me.dgvMemo.Columns("IconColumn").Visible = Settings.Instance.ShowTarget

        Me.dgvMemo.Rows.Add(Settings.Instance.MemoRows)
        Me.dgvMemo.ContextMenuStrip = Me.cmsMenu


        If Settings.Instance.TodoMode Then
            Me.dgvMemo.DefaultCellStyle.SelectionForeColor = Color.Black
            Me.dgvMemo.DefaultCellStyle.SelectionBackColor = Color.White
        Else
            Me.dgvMemo.DefaultCellStyle.SelectionForeColor = GetForeColor()
            Me.dgvMemo.DefaultCellStyle.SelectionBackColor = Settings.Instance.SelectionColor

            If Settings.Instance.TodoMode Or Settings.Instance.ShowTarget Then
                Me.dgvMemo.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Else
                Me.dgvMemo.SelectionMode = DataGridViewSelectionMode.CellSelect

            End If

        End If

        Me.dgvMemo.CellMoveVertical = False
        Me.SetdgvMemoIndex()
        ' Form and grid accept drops together, only while the target icon column is shown.
        Me.dgvMemo.AllowDrop = Settings.Instance.ShowTarget
        Me.AllowDrop = Me.dgvMemo.AllowDrop

    End Sub
    ''' <summary>
    ''' Marks days that have a time-schedule or diary file, then loads Schedule.dat into the date
    ''' grid. It relies on row 0 holding the first shown day and, before SetRegularSchedule runs, on
    ''' one row per day, so a day offset equals a row index.
    ''' </summary>
    Private Sub ReadDateSchedule()
        Me.lblInfo.Visible = True
        Me.pbInfo.Visible = True

        Dim intCnt As Integer = 0

        If Settings.Instance.TimeCheckVisible Then
            Dim srcFiles As String() = Directory.GetFiles(Path.Combine(strPath, "TimeSchedule"), "*.dat")
            Me.SetInfomation(srcFiles.Length, "時間スケジュールの読込...")

            For Each srcFile As String In srcFiles
                Dim strFileDate As String = Path.GetFileName(srcFile).Replace(".dat", "")
                ' File names are taken as an eight-digit yyyyMMdd. Inserting from the right keeps
                ' the earlier positions valid, so the name becomes yyyy年MM月dd日 for Date.Parse.
                strFileDate = strFileDate.Insert(8, "日").Insert(6, "月").Insert(4, "年")
                ' Row 0's Tag text joined with its date text, less the holiday mark, gives the
                ' first shown day. The day difference is the target row; for a file two days
                ' later, intCnt is 2.
                intCnt = DateDiff(DateInterval.Day, Date.Parse(Me.dgvDateSchedule.Rows(0).Tag & Convert.ToString(Me.dgvDateSchedule.Rows(0).Cells("DateColumn").Value).Replace("(祝)", "")), Date.Parse(strFileDate))

                ' Files before the first shown day or past the last row are counted for progress
                ' but mark nothing.
                If intCnt < 0 Then

                ElseIf intCnt < Me.dgvDateSchedule.Rows.Count Then
                    Me.dgvDateSchedule.Rows(intCnt).Cells("CheckColumn").Value = True

                End If

                Me.pbInfo.Value += 1
            Next

        End If

        If Settings.Instance.DiaryCheckVisible Then
            Dim srcFiles As String() = Directory.GetFiles(Path.Combine(strPath, "Diary"), "*.dat")
            Me.SetInfomation(srcFiles.Length, "日記の読込...")

            For Each srcFile As String In srcFiles
                Dim strFileDate As String = Path.GetFileName(srcFile).Replace(".dat", "")
                strFileDate = strFileDate.Insert(8, "日").Insert(6, "月").Insert(4, "年")
                intCnt = DateDiff(DateInterval.Day, Date.Parse(Me.dgvDateSchedule.Rows(0).Tag & Convert.ToString(Me.dgvDateSchedule.Rows(0).Cells("DateColumn").Value).Replace("(祝)", "")), Date.Parse(strFileDate))

                If intCnt < 0 Then

                ElseIf intCnt < Me.dgvDateSchedule.Rows.Count Then
                    Me.dgvDateSchedule.Rows(intCnt).Cells("DiaryColumn").Value = True

                End If

                Me.pbInfo.Value += 1
            Next

        End If

        ' Runs after the day-offset marking above, since that marking assumes one row per day.
        Me.SetRegularSchedule()

        intCnt = 0
        ' A row's date key is its Tag text plus the date cell text before the first "(". The same
        ' key is built wherever rows are matched by date.
        Dim strDate As String = Me.dgvDateSchedule.Rows(intCnt).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(intCnt).Cells("DateColumn").Value).Split("(")(0)

        Dim srcBuf As String() = System.IO.File.ReadAllLines(Path.Combine(strPath, "Schedule.dat"))
        Dim intCntA As Integer = 0
        Dim strLog As String = System.IO.File.ReadAllText(Path.Combine(strPath, "Log.dat"))
        Dim fLog As Boolean = False
        Me.SetInfomation(srcBuf.Length, "日付スケジュールの読込...")
        Dim strPrevDate As String = ""
        Dim srcLine As String()

        ' Walks Schedule.dat from the top. Lines older than the first shown day go to the log
        ' text, and the first line on or after it ends this loop with intCntA still on that line.
        Do While intCntA < srcBuf.Length

            srcLine = srcBuf(intCntA).Split(vbTab)
            ' A line with an empty date field takes the date of the line before it.
            If srcLine(0) = "" Then srcLine(0) = strPrevDate

            If Date.Parse(srcLine(0)) >= Date.Parse(strDate) Then
                Dim srcLogLines As String() = System.IO.File.ReadAllLines(Path.Combine(strPath, "Log.dat"))
                Dim intCntB As Integer = 0

                ' Searches back from the end of Log.dat for the last line dated before the first
                ' shown day. If none is found, intCntB ends at -1, so every log line is restored.
                For intCntB = srcLogLines.Length - 1 To 0 Step -1

                    If Date.Parse(srcLogLines(intCntB).Split(vbTab)(0)) < Date.Parse(strDate) Then
                        Exit For
                    End If

                Next

                ' Restores each later log line into the grid in file order, tracking the row
                ' reached in intCnt.
                For i As Integer = intCntB + 1 To srcLogLines.Length - 1
                    Dim srcLogLine As String() = srcLogLines(i).Split(vbTab)

                    If srcLogLine(0) = "" Then
                        srcLogLine(0) = strPrevDate
                    End If

                    intCnt = Me.SetDateSchedule(srcLogLine, strDate, strPrevDate, intCnt)
                    strPrevDate = srcLogLine(0)

                    ' As in the loop below, strDate follows the row written, so a second line of
                    ' the same day gets its own row after it.
                    If intCnt < Me.dgvDateSchedule.Rows.Count Then
                        strDate = Me.dgvDateSchedule.Rows(intCnt).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(intCnt).Cells("DateColumn").Value).Split("(")(0)
                    End If
                    ' Replace removes every copy of identical text, then closes the blank line it
                    ' leaves. A blank line left at the start, where the first log line was, goes too.
                    strLog = strLog.Replace(srcLogLines(i).Trim, "").Replace(vbCrLf & vbCrLf, vbCrLf)

                    If strLog.StartsWith(vbCrLf) Then strLog = strLog.Substring(vbCrLf.Length)
                    fLog = True
                Next

                ' Leaves without advancing intCntA, so the For loop below starts on this same
                ' schedule line.
                Exit Do

            Else
                ' Lines dated before the first shown row move to the log text and leave
                ' Schedule.dat when it is rewritten. They carry their date, as the log scan above
                ' parses every date field.
                strLog = strLog & String.Join(vbTab, srcLine) & vbCrLf
                strPrevDate = srcLine(0)
                fLog = True

            End If

            intCntA += 1
            Me.pbInfo.Value += 1
        Loop

        ' Starts without a previous date, so the first remaining line fills the last row of its
        ' date instead of adding a row.
        strPrevDate = ""

        ' Loads the rest of Schedule.dat. intCnt and strDate carry on from the restored log lines.
        For intCntA = intCntA To srcBuf.Length - 1
            srcLine = srcBuf(intCntA).Split(vbTab)

            If srcLine(0) = "" Then
                srcLine(0) = strPrevDate
            End If

            intCnt = Me.SetDateSchedule(srcLine, strDate, strPrevDate, intCnt)
            strPrevDate = srcLine(0)

            If intCnt < Me.dgvDateSchedule.Rows.Count Then
                strDate = Me.dgvDateSchedule.Rows(intCnt).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(intCnt).Cells("DateColumn").Value).Split("(")(0)
            End If

            Me.pbInfo.Value += 1
        Next

        ' Files are rewritten only when a line moved. Schedule.dat is rebuilt from the grid, which
        ' now holds the restored lines and not the moved-out ones.
        If fLog Then
            Me.WriteDateSchedule()
            System.IO.File.WriteAllText(Path.Combine(strPath, "Log.dat"), strLog)
        End If

        Me.lblInfo.Visible = False
        Me.pbInfo.Visible = False
    End Sub

    ''' <summary>
    ''' Puts one schedule line into the date grid and returns the row it used. It returns Rows.Count
    ''' when the line's date is after every row, and callers then leave strDate as it was.
    ''' </summary>
    Private Function SetDateSchedule(ByVal buf As String(), ByVal strDate As String, ByVal strPrevDate As String, ByVal RowIndex As Integer) As Integer

        ' Moves down from RowIndex to the first row whose date equals the line's date. This works
        ' only for lines dated at or after the row passed in.
        While Date.Parse(buf(0)) <> Date.Parse(strDate)
            RowIndex += 1

            If RowIndex >= Me.dgvDateSchedule.Rows.Count Then
                Return RowIndex

            Else
                strDate = Me.dgvDateSchedule.Rows(RowIndex).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(RowIndex).Cells("DateColumn").Value).Split("(")(0)
            End If
        End While

        ' Then moves on to the last row of that date, so a day that already has several rows is
        ' filled from its end.
        Do While Date.Parse(buf(0)) = Date.Parse(strDate)

            If RowIndex >= Me.dgvDateSchedule.Rows.Count - 1 Then
                Exit Do

            ElseIf Date.Parse(buf(0)) <> Date.Parse(Me.dgvDateSchedule.Rows(RowIndex + 1).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(RowIndex + 1).Cells("DateColumn").Value).Split("(")(0)) Then
                Exit Do

            Else
                RowIndex += 1
            End If
        Loop

        ' When the previous line had the same date text, SetRowAdd is called on the last row of
        ' that day and the text goes into the row after it. Two lines for one day thus use two
        ' rows.
        If strPrevDate = buf(0) Then
            Me.SetRowAdd(RowIndex)
            RowIndex += 1
        End If

        Me.dgvDateSchedule.Rows(RowIndex).Cells("ScheduleColumn").Value = buf(1)

        ' The third field is a color name; two-field lines keep the cell's color.
        If buf.Length = 3 Then
            Me.dgvDateSchedule.Rows(RowIndex).Cells("ScheduleColumn").Style.ForeColor = GetColor(buf(2))
        End If

        ' Non-empty texts are added to acSource when AutoSelect is on.
        If Settings.Instance.AutoSelect And buf(1) <> "" Then
            Me.acSource.Add(buf(1))
        End If

        Return RowIndex

    End Function

    ''' <summary>
    ''' Writes the date grid to Schedule.dat as date, text and color name, separated by tabs, one
    ''' line per row written.
    ''' </summary>
    Private Sub WriteDateSchedule()
        Dim strData As String = ""

        For Each dr As DataGridViewRow In Me.dgvDateSchedule.Rows
            Dim strSchedule As String = Convert.ToString(dr.Cells("ScheduleColumn").Value)
            Dim strDate As String = dr.Tag.ToString & Convert.ToString(dr.Cells("DateColumn").Value).Split("(")(0)
            Dim fWriteDefault As Boolean = False
            Dim strColor As String

            ' Rows of a day with several rows are all written, even empty ones. On reading, the
            ' repeated date makes SetDateSchedule add the extra row again; a day with an empty
            ' second row comes back with two rows.
            If dr.Index <> 0 AndAlso strDate = Me.dgvDateSchedule.Rows(dr.Index - 1).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(dr.Index - 1).Cells("DateColumn").Value).Split("(")(0) Then
                fWriteDefault = True
            End If

            If fWriteDefault Then

            ElseIf dr.Index <> Me.dgvDateSchedule.Rows.Count - 1 AndAlso strDate = Me.dgvDateSchedule.Rows(dr.Index + 1).Tag.ToString & Convert.ToString(Me.dgvDateSchedule.Rows(dr.Index + 1).Cells("DateColumn").Value).Split("(")(0) Then
                fWriteDefault = True

            ElseIf strSchedule <> "" Then
                fWriteDefault = True
            End If

            If fWriteDefault Then
                strColor = GetColorName(dr.Cells("ScheduleColumn").Style.ForeColor)

                strData = strData & strDate & vbTab & strSchedule & vbTab & strColor & vbCrLf
            End If
        Next

        System.IO.File.WriteAllText(Path.Combine(strPath, "Schedule.dat"), strData)

    End Sub

    ''' <summary>
    ''' Loads the time schedule file named by strFileName into the time grid after blanking every
    ''' text. A missing or empty file leaves the grid blank.
    ''' </summary>
    Private Sub ReadTimeSchedule()

        For i As Integer = 0 To Me.dgvTimeSchedule.Rows.Count - 1
            Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value = ""
        Next

        If Not System.IO.File.Exists(Path.Combine(Path.Combine(strPath, "TimeSchedule"), Me.strFileName)) Then Return

        Dim srcBuf As String() = System.IO.File.ReadAllLines(Path.Combine(Path.Combine(strPath, "TimeSchedule"), Me.strFileName))
        If srcBuf.Length = 0 Then Exit Sub
        Dim srcLine As String()

        ' Reads line h for hour h. This relies on the file holding a line for each hour up to the
        ' last, as WriteTimeSchedule writes 24.
        For i As Integer = 0 To Me.dgvTimeSchedule.Rows.Count - 1 Step Settings.Instance.ViewTimeIndex + 1
            srcLine = srcBuf(CInt(i / (Settings.Instance.ViewTimeIndex + 1))).Split(vbTab)

            ' One or two fields are text and color for the hour's first row. A file saved in
            ' hourly mode therefore fills only the first half-hour row in half-hour mode.
            If srcLine.Length <= 2 Then
                Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value = srcLine(0)

                If srcLine.Length = 2 Then
                    Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Style.ForeColor = GetColor(srcLine(1))
                End If
            Else
                ' Four fields hold both half-hours. In hourly mode only the first half is shown.
                Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value = srcLine(0)
                Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Style.ForeColor = GetColor(srcLine(1))

                If Settings.Instance.ViewTimeIndex = 1 Then
                    Me.dgvTimeSchedule.Rows(i + 1).Cells("ScheduleColumn").Value = srcLine(2)
                    Me.dgvTimeSchedule.Rows(i + 1).Cells("ScheduleColumn").Style.ForeColor = GetColor(srcLine(3))
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Saves the time grid as 24 lines, one per hour, written even when empty so that line numbers
    ''' stay hours. It deletes the file when nothing is filled.
    ''' </summary>
    Private Sub WriteTimeSchedule()
        Dim strData As String = ""
        ' Rows per hour, 1 or 2, recovered from the row count (24 or 48).
        Dim intCnt As Integer = CInt(Me.dgvTimeSchedule.Rows.Count / 24)

        For i As Integer = 0 To Me.dgvTimeSchedule.Rows.Count - 1 Step intCnt
            Dim strColor As String = GetColorName(Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Style.ForeColor)

            If Settings.Instance.ViewTimeIndex = 1 Then
                Dim strColor2 As String = GetColorName(Me.dgvTimeSchedule.Rows(i + 1).Cells("ScheduleColumn").Style.ForeColor)
                If Convert.ToString(Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value) & Convert.ToString(Me.dgvTimeSchedule.Rows(i + 1).Cells("ScheduleColumn").Value) <> "" Then
                    strData = strData & Convert.ToString(Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value) & vbTab & strColor & vbTab & Convert.ToString(Me.dgvTimeSchedule.Rows(i + 1).Cells("ScheduleColumn").Value) & vbTab & strColor2
                End If
            Else
                If Convert.ToString(Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value) <> "" Then
                    strData = strData & Convert.ToString(Me.dgvTimeSchedule.Rows(i).Cells("ScheduleColumn").Value) & vbTab & strColor
                End If
            End If

            ' The line break is added for empty hours too, which keeps line h matched to hour h.
            strData = strData & vbCrLf

        Next

        Dim strFilePath As String = Path.Combine(Path.Combine(strPath, "TimeSchedule"), Me.strFileName)

        ' 24 empty lines are 24 CRLFs, 48 characters. Any filled hour adds at least a character
        ' and a tab, so exactly 48 means every hour was empty.
        If strData.Length = 0 Or strData.Length = 48 Then
            If System.IO.File.Exists(strFilePath) Then

                System.IO.File.Delete(strFilePath)
            End If
        Else
            System.IO.File.WriteAllText(strFilePath, strData)
        End If

    End Sub
    ''' <summary>
    ''' Fills memo grid rows in order from Memo.dat, stopping at the grid's last row. Rows beyond
    ''' the file stay as SetdgvMemo made them.
    ''' </summary>
    Private Sub ReadMemo()
        Dim srcBuf As String() = System.IO.File.ReadAllLines(Path.Combine(strPath, "Memo.dat"))
        Dim srcLine As String()

        For i As Integer = 0 To srcBuf.Length - 1

            If i >= Me.dgvMemo.Rows.Count Then Exit Sub
            srcLine = srcBuf(i).Split(vbTab)

            If srcLine.Length = 0 Then
            ElseIf srcLine.Length <= 2 Then
                ' One or two fields are plain texts with no color; the second is shown only when
                ' the second column is visible.
                Me.dgvMemo.Rows(i).Cells("MemoColumn1").Value = srcLine(0)

                If Me.dgvMemo.Columns("MemoColumn2").Visible And srcLine.Length = 2 Then
                    Me.dgvMemo.Rows(i).Cells("MemoColumn2").Value = srcLine(1)
                End If

            ElseIf srcLine.Length <= 4 Then
                ' Three or four fields are text and color pairs for the two memo columns.
                Me.dgvMemo.Rows(i).Cells("MemoColumn1").Value = srcLine(0)
                Me.dgvMemo.Rows(i).Cells("MemoColumn1").Style.ForeColor = GetColor(srcLine(1))

                If Me.dgvMemo.Columns("MemoColumn2").Visible Then
                    Me.dgvMemo.Rows(i).Cells("MemoColumn2").Value = srcLine(2)
                    Me.dgvMemo.Rows(i).Cells("MemoColumn2").Style.ForeColor = GetColor(srcLine(3))
                End If
            Else
                ' Entries whose finish date is before today are skipped, and their row stays blank.
                If srcLine(7) = "" OrElse Date.Parse(srcLine(7)) >= Date.Now.Date Then
                    If Settings.Instance.TodoMode Then
                        If srcLine(0) <> "" Then Me.dgvMemo.Rows(i).Cells("TodoCheckColumn").Value = Convert.ToBoolean(srcLine(0))
                        If srcLine(1) <> "" Then Me.dgvMemo.Rows(i).Cells("LimitColumn").Value = Date.Parse(srcLine(1))
                    End If

                    Me.dgvMemo.Rows(i).Cells("MemoColumn1").Value = srcLine(2)
                    Me.dgvMemo.Rows(i).Cells("MemoColumn1").Style.ForeColor = GetColor(srcLine(3))

                    If Me.dgvMemo.Columns("MemoColumn2").Visible Then
                        Me.dgvMemo.Rows(i).Cells("MemoColumn2").Value = srcLine(4)
                        Me.dgvMemo.Rows(i).Cells("MemoColumn2").Style.ForeColor = GetColor(srcLine(5))
                    End If

                    If Settings.Instance.ShowTarget Then Me.dgvMemo.Rows(i).Cells("IconColumn").Value = srcLine(6)

                    If srcLine(7) <> "" Then Me.dgvMemo.Rows(i).Cells("FinishColumn").Value = Date.Parse(srcLine(7))
                End If
            End If
        Next

    End Sub
End Class
