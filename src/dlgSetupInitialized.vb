' Loads and saves the alarm, day-count, text-colour and print settings of the setup dialog, and
' handles the events of those controls. DialogInitialized runs every Settp loader in a fixed
' order, filling controls from Settings.Instance and from Alarm.dat under strPath, then clears
' InitializedFlag. WriteAlarm writes the alarm grid back to Alarm.dat in the same tab-separated
' layout that SettpAlarm parses, so the two must change together. The day-count and colour
' handlers keep dependent controls, such as the day maximum and the colour swatches, in step with
' the user's choices.
Option Strict On

Partial Public Class dlgSetup
    Inherits System.Windows.Forms.Form


#Region "アラーム設定"
    Private Sub btnAlarmAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAlarmAdd.Click
        Dim day As Date = Now
        ' The new row is stamped with the current moment in all three cells; at 09:05 on 7 March
        ' it gets "03月07日", "09:05" and "03月07日 09:05".
        dgvAlarm.Rows.Add(day.ToString("MM月dd日"), day.ToString("HH:mm"), day.ToString("MM月dd日 HH:mm"))

        ' Moves the selection to the row just added, in whichever column was current, so the
        ' tooltips below land on the new row.
        dgvAlarm.CurrentCell = dgvAlarm.Rows(dgvAlarm.Rows.Count - 1).Cells(dgvAlarm.CurrentCell.ColumnIndex)
        dgvAlarm.CurrentRow.Cells("AlarmDateColumn").ToolTipText = ALARM_TOOLTIP1
        dgvAlarm.CurrentRow.Cells("AlarmTimeColumn").ToolTipText = ALARM_TOOLTIP2

    End Sub

    Private Sub btnAlarmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAlarmDelete.Click
        If dgvAlarm.CurrentRow Is Nothing Then
            MessageBox.Show("削除するアラームを選択してください。", "選択エラー", _
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim Str As String = ""
        ' Convert.ToString turns a Nothing cell into "", so an untitled alarm is named by its date
        ' and time in the confirmation text instead.
        If Convert.ToString(dgvAlarm.CurrentRow.Cells("AlarmTitleColumn").Value) = "" Then
            Str = dgvAlarm.CurrentRow.Cells("AlarmDateColumn").Value.ToString & " " & dgvAlarm.CurrentRow.Cells("AlarmTimeColumn").Value.ToString
        Else
            Str = dgvAlarm.CurrentRow.Cells("AlarmTitleColumn").Value.ToString()
        End If

        If MessageBox.Show("アラーム " & Str & " を削除してもよろしいですか？", "削除確認", _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        dgvAlarm.Rows.Remove(dgvAlarm.CurrentRow)

    End Sub

    Private Sub chkAlarmFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlarmFile.CheckedChanged
        txtAlarmFile.Enabled = chkAlarmFile.Checked
        btnAlarmFile.Enabled = chkAlarmFile.Checked
    End Sub

    Private Sub btnAlarmFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmFile.Click
        Dim ofd As New OpenFileDialog()

        ' The picker opens on the desktop with the audio filter preselected, and the text box
        ' changes only when the user confirms with OK.
        ofd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

        ofd.Filter = "音楽ファイル(*.wav;*.mp3)|*.wav;*.mp3|すべてのファイル(*.*)|*.*"

        ofd.FilterIndex = 1
        ofd.Title = "ファイルを選択"
        ofd.RestoreDirectory = True

        ofd.CheckFileExists = True

        ofd.CheckPathExists = True

        ofd.Multiselect = False

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtAlarmFile.Text = ofd.FileName
        End If
        ofd.Dispose()
    End Sub

    Private Sub SettpAlarm()
        dgvAlarm.Rows.Clear()

        ' Each line of Alarm.dat is one alarm: date, time and an optional title, separated by
        ' tabs.
        Dim Alarms As String() = IO.File.ReadAllLines(IO.Path.Combine(strPath, "Alarm.dat"))
        If Alarms.Length <> 0 Then
            ' All rows are created in one call and then filled by index; the guard skips this for
            ' an empty file, where there is no row to add.
            dgvAlarm.Rows.Add(Alarms.Length)
        End If

        For i As Integer = 0 To Alarms.Length - 1
            Dim buff As String() = Alarms(i).Split(New Char() {CChar(vbTab)})
            dgvAlarm.Rows(i).Cells("AlarmDateColumn").Value = buff(0)
            dgvAlarm.Rows(i).Cells("AlarmTimeColumn").Value = buff(1)
            ' A line with only date and time gets an empty title, so every row leaves this loop
            ' with three filled cells, e.g. "03月07日\t09:05" yields title "".
            If buff.Length = 3 Then
                dgvAlarm.Rows(i).Cells("AlarmTitleColumn").Value = buff(2)
            Else
                dgvAlarm.Rows(i).Cells("AlarmTitleColumn").Value = ""
            End If
            dgvAlarm.Rows(i).Cells("AlarmDateColumn").ToolTipText = ALARM_TOOLTIP1
            dgvAlarm.Rows(i).Cells("AlarmTimeColumn").ToolTipText = ALARM_TOOLTIP2
        Next

        chkAlarmFile.Checked = Settings.Instance.AlarmFileFlag
        txtAlarmFile.Text = Settings.Instance.AlarmFilePath
    End Sub

    Private Sub WriteAlarm()
        Dim Str As String = ""

        For Each Row As DataGridViewRow In dgvAlarm.Rows
            ' Every row is written with exactly three tab-separated fields, empty cells becoming
            ' "", which is the buff.Length = 3 case that SettpAlarm reads back.
            Str = Str & Convert.ToString(Row.Cells("AlarmDateColumn").Value) _
                      & vbTab & Convert.ToString(Row.Cells("AlarmTimeColumn").Value) _
                      & vbTab & Convert.ToString(Row.Cells("AlarmTitleColumn").Value) & vbNewLine
        Next

        IO.File.WriteAllText(IO.Path.Combine(strPath, "Alarm.dat"), Str)
    End Sub

#End Region

#Region "日付加算ボタン"

    Private Sub udDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udDate1.Enter, udDate2.Enter, udDate3.Enter
        Dim DtNumeric As NumericUpDown = DirectCast(sender, NumericUpDown)
        DtNumeric.Select(0, DtNumeric.ToString.Length())
    End Sub

    Private Sub udDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udDate1.ValueChanged, udDate2.ValueChanged, udDate3.ValueChanged
        ' Date.DaysInMonth accepts only years 1 to 9999, so a year of 0 leaves the day limit
        ' unchanged.
        If udDate1.Value = 0 Then Exit Sub
        ' The day spinner is capped at the real length of the chosen month, e.g. year 2024 and
        ' month 2 give a maximum of 29; a larger current day is pulled down to that maximum by
        ' NumericUpDown.
        udDate3.Maximum = Date.DaysInMonth(Convert.ToInt32(udDate1.Value), Convert.ToInt32(udDate2.Value))
    End Sub

    Private Sub DayCountTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFront.Enter, txtBack.Enter
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub chkWindowTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWindowTitle.CheckedChanged
        txtWindowTitle.Enabled = chkWindowTitle.Checked
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim Title As String = DAYCOUNT_TITLE
        If chkWindowTitle.Checked Then Title = txtWindowTitle.Text

        ' The preview text is the front text, the count from GetDayCount for the chosen date and
        ' the two check options, and the back text, joined by single spaces.
        Dim Str As String = txtFront.Text & " " & GetDayCount(GetDate(), chkMinusCount.Checked, chkFirstDayCount.Checked) _
                            & " " & txtBack.Text

        ShowDayCount(Title, Str, cbViewStyle.SelectedIndex)

    End Sub

    Private Sub SettpDayCount()
        chkStartupDayCount.Checked = Settings.Instance.StartupDayCount
        Dim Dt As Date = Settings.Instance.StartDate
        ' Year is set before month and month before day, so each ValueChanged has already fixed
        ' the day maximum for the right month when the day is assigned.
        udDate1.Value = Dt.Year
        udDate2.Value = Dt.Month
        udDate3.Value = Dt.Day

        txtFront.Text = Settings.Instance.FrontText
        txtBack.Text = Settings.Instance.BackText
        txtWindowTitle.Text = Settings.Instance.WindowTitle
        chkWindowTitle.Checked = Settings.Instance.WindowTitleFlag
        chkFirstDayCount.Checked = Settings.Instance.FirstDayCount
        chkMinusCount.Checked = Settings.Instance.MinusCount

        cbViewStyle.Items.Clear()
        cbViewStyle.Items.Add("ダイアログボックスで表示")
        cbViewStyle.Items.Add("ポップアップで表示")
        ' The index is set only after both style items exist; ShowDayCount later receives this
        ' same index from the preview button.
        cbViewStyle.SelectedIndex = Settings.Instance.ViewStyle
    End Sub

    Private Function GetDate() As Date
        ' The year is left-padded to four digits so CDate reads it as a full year, e.g. year 98,
        ' month 2, day 5 becomes "0098/2/5".
        Return CDate(New String("0"c, 4 - udDate1.Value.ToString.Length) & udDate1.Value.ToString & "/" & _
                   udDate2.Value.ToString() & "/" & udDate3.Value.ToString())
    End Function

#End Region

#Region "色設定"

    Private Sub ListBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbColor.DrawItem, lbStringColor.DrawItem
        ' Index -1 is raised when there is no item to draw.
        If e.Index = -1 Then Exit Sub

        Dim lb As ListBox = DirectCast(sender, ListBox)
        Dim Str As String = CStr(lb.Items(e.Index))

        Dim ColorBox As RectangleF
        Dim StringBox As RectangleF

        e.DrawBackground()

        ColorBox.X = e.Bounds.X + 3
        ColorBox.Y = e.Bounds.Y + 3
        ColorBox.Width = 30
        ColorBox.Height = e.Bounds.Height - 7
        ' The swatch takes its colour from the item text itself, so the list items must be colour
        ' names that Color.FromName recognises.
        Using br As New SolidBrush(Color.FromName(Str))
            e.Graphics.FillRectangle(br, ColorBox.X, ColorBox.Y, ColorBox.Width, ColorBox.Height)
        End Using
        Using pn As New Pen(e.ForeColor)
            e.Graphics.DrawRectangle(pn, ColorBox.X, ColorBox.Y, ColorBox.Width, ColorBox.Height)
        End Using

        StringBox.X = ColorBox.Right + 5
        StringBox.Y = e.Bounds.Y + 1
        StringBox.Width = e.Bounds.Width - ColorBox.Width
        StringBox.Height = e.Bounds.Height

        Using br As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(Str, e.Font, br, StringBox)
        End Using

        e.DrawFocusRectangle()
    End Sub

    Private Sub lbColor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbColor.DoubleClick
        If lbColor.SelectedIndex = -1 Then Exit Sub
        If lbStringColor.SelectedIndex = -1 Then Exit Sub

        ' Replaces the selected text color in place. The list keeps its length, order and selection.
        lbStringColor.Items(lbStringColor.SelectedIndex) = lbColor.SelectedItem
    End Sub

    Private Sub SettpStringColor()
        lbColor.Items.Clear()
        ' GetProperties also returns non-colour properties such as R or Name; FromName gives an
        ' all-zero colour for those, which the next test drops.
        For Each PropInfo As System.Reflection.MemberInfo In GetType(Color).GetProperties()
            Dim Clr As Color = Color.FromName(PropInfo.Name)
            If Clr.A = 0 And Clr.R = 0 And Clr.G = 0 And Clr.B = 0 Then
                Continue For
            End If

            ' Drops every non-White name whose RGB equals white, such as Transparent (alpha 0, RGB
            ' 255), so only the White entry shows that RGB.
            If PropInfo.Name <> "White" And Clr.R = Color.White.R And Clr.G = Color.White.G And Clr.B = Color.White.B Then
                Continue For
            End If

            lbColor.Items.Add(PropInfo.Name)
        Next

        If lbColor.Items.Count <> 0 Then lbColor.SelectedIndex = 0

        lbStringColor.Items.Clear()
        ' The current text colours are listed by name, which ListBox_DrawItem turns back into
        ' swatches.
        For Each tmp As Color In Settings.Instance.StringColor
            lbStringColor.Items.Add(tmp.Name)
        Next

        Using g As Graphics = Me.CreateGraphics()
            Dim dpix As Single = g.DpiX
            ' The larger of the two DPI axes drives the item height.
            If g.DpiX < g.DpiY Then dpix = g.DpiY

            ' Item height scales 12 pixels at 96 DPI, e.g. 144 DPI gives 18, and both colour lists
            ' share it so their rows line up.
            lbColor.ItemHeight = CInt(12 * (dpix / 96.0))
            lbStringColor.ItemHeight = lbColor.ItemHeight
        End Using
    End Sub

#End Region

#Region "印刷"

    Private Sub udPrint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udPrint1.Enter, udPrint2.Enter
        Dim DtNumeric As NumericUpDown = DirectCast(sender, NumericUpDown)
        DtNumeric.Select(0, DtNumeric.ToString.Length())
    End Sub

    Private Sub btnPrinterSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrinterSetup.Click

        PrintModule.PrintSetupDialogShow()

    End Sub


    Private Sub SettpPrint()
        udPrint1.Value = Settings.Instance.PrintTerm
        udPrint2.Value = Settings.Instance.PrintViewMonth
    End Sub

#End Region

#Region "初期化"
    ''' <summary>
    ''' Each tab's loader runs once in this order; InitializedFlag is cleared only after the last
    ''' one has finished.
    ''' </summary>
    Private Sub DialogInitialized()
        SettpGeneral()
        SettpView()
        SettpDateSchedule()
        SettpTimeSchedule()
        SettpMemo()
        SettpDialy()
        SettpRegularSchedule()
        SettpHoliday()
        SettpJapaneseLunisolar()
        SettpAlarm()
        SettpDayCount()
        SettpStringColor()
        SettpPrint()

        InitializedFlag = False
    End Sub
#End Region

End Class
