''' <summary>
''' Searches the schedule grid given by its caller for the text in txtSearch, moving the grid's
''' current cell to the next or previous row whose ScheduleColumn contains it.
''' </summary>
Public Class dlgSearch

    Dim dgvSchedule As DataGridView

    Sub New(ByVal dgv As DataGridView)
        MyBase.New()
        InitializeComponent()
        dgvSchedule = dgv
    End Sub

    Private Sub dlgSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub dlgSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub txtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Enter
        txtSearch.Select(0, txtSearch.Text.Length)
    End Sub

    Private Sub btnLastSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLastSearch.Click
        Search(-1)
    End Sub

    Private Sub btnNextSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextSearch.Click
        Search(1)
    End Sub

    ''' <summary>
    ''' Index is the step, 1 forward or -1 back, and the scan starts beside the current row. From
    ''' row 3 going back it checks rows 2, 1 and 0, and it never wraps past either end.
    ''' </summary>
    Private Sub Search(ByVal Index As Integer)
        Dim RowsIndex As Integer = dgvSchedule.CurrentRow.Index

        While RowsIndex + Index >= 0 And RowsIndex + Index <= dgvSchedule.Rows.Count - 1
            RowsIndex += Index
            ' Convert.ToString turns an empty cell into an empty string, and empty search text
            ' matches the first row checked.
            If Convert.ToString(dgvSchedule.Rows(RowsIndex).Cells("ScheduleColumn").Value).Contains(txtSearch.Text) Then
                dgvSchedule.CurrentCell = dgvSchedule.Rows(RowsIndex).Cells("ScheduleColumn")
                Exit Sub
            End If
        End While

        MessageBox.Show("すべての検索が終了しました。", "検索")
    End Sub
End Class
