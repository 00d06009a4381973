' Edits a to-do entry made of a deadline date, a text and a list of file and folder paths. The
' constructor fills the controls from its arguments, and the path list can then grow through a
' folder picker, a multi-select file picker or drag-and-drop. Entries are removed one at a time
' after confirmation. The dialog exposes no result properties of its own: OK and Cancel only set
' DialogResult and close, leaving the values in the controls.
Imports System.IO
Imports System.ComponentModel

Public Class dlgTodo
    Public Sub New(ByVal dtLimit As Date, ByVal strTodo As String, ByVal strPath As String)
        InitializeComponent()
        '初期値をフォームへ設定
        Me.dtpLimit.Value = dtLimit
        Me.txtTodo.Text = strTodo
        ' Splitting "a|b|" yields "a", "b" and an empty piece, so the empty check drops trailing
        ' or doubled separators, and an empty strPath adds nothing; strPath must not be Nothing.
        Dim strtmp As String() = strPath.Split("|"c)
        For Each target In strtmp
            If target <> "" Then
                lvTarget.Items.Add(target)
            End If
        Next
    End Sub

    '削除
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' A SelectedIndex of -1 means nothing is selected.
        If (lvTarget.SelectedIndex = -1) Then
            MessageBox.Show("削除するファイルおよびフォルダを選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim dlgResult = MessageBox.Show(lvTarget.SelectedItem & vbCrLf & vbCrLf & "上記を削除します。よろしいですか？", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If dlgResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Only the single item at SelectedIndex is removed.
        lvTarget.Items.RemoveAt(lvTarget.SelectedIndex)
    End Sub

    '設定
    'event:OK押下時
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'イベント:キャンセル押下時
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '期限なしチェック
    Private Sub chkLimit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLimit.CheckedChanged
        Me.dtpLimit.Enabled = Not chkLimit.Checked
    End Sub

    '入力データを全選択
    Private Sub txtTodo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTodo.Enter
        ' Selecting all of the text on entry lets typing replace it.
        Me.txtTodo.Select(0, Me.txtTodo.Text.Length)
    End Sub

    '入力テキストのトリム
    Private Sub txtTodo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTodo.Validating
        ' Trimming happens only when focus leaves the box and validation runs.
        Me.txtTodo.Text = Me.txtTodo.Text.Trim()
    End Sub

    'フォルダ追加
    Private Sub btnFolderAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderAdd.Click
        Dim fbDialog As New FolderBrowserDialog

        fbDialog.Description = "フォルダを選択してください。"
        'フォルダ作成ボタンを表示する
        fbDialog.ShowNewFolderButton = True
        If (fbDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
            fbDialog.Dispose()
            Exit Sub
        End If
        Dim path As String = fbDialog.SelectedPath
        ' For example, "C:\Docs" becomes "C:\Docs\", while a drive root such as "C:\" already ends
        ' in a backslash and is left alone.
        If path.Substring(path.Length - 1) <> "\" Then
            path += "\"
        End If
        lvTarget.Items.Add(path)
        fbDialog.Dispose()
    End Sub

    'ファイル追加
    Private Sub btnFileAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileAdd.Click
        Dim fileDialog As New OpenFileDialog
        fileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        fileDialog.Filter = "すべてのファイル(*.*)|*.*"
        fileDialog.FilterIndex = 1
        fileDialog.Title = "ファイル選択"
        fileDialog.Multiselect = True
        fileDialog.RestoreDirectory = True
        fileDialog.CheckFileExists = True
        fileDialog.CheckPathExists = True
        If (fileDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
            fileDialog.Dispose()
            Exit Sub
        End If
        ' No add path checks for duplicates, so the same path can be listed twice.
        For Each target In fileDialog.FileNames
            lvTarget.Items.Add(target)
        Next
        fileDialog.Dispose()
    End Sub

    '経路登録
    Private Sub lvTarget_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvTarget.DragEnter
        'ドラッグされているデータがファイルならば、
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            'ドラッグされたデータをコピー
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    '経路登録
    Private Sub lvTarget_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvTarget.DragDrop
        ' FileDrop data is a string array of full paths, and dropped folders are added without the
        ' trailing backslash that the folder button appends.
        For Each strTarget As String In e.Data.GetData(DataFormats.FileDrop)
            lvTarget.Items.Add(strTarget)
        Next
    End Sub

    Private Sub dlgTodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpLimit.Enabled = Settings.Instance.TodoMode
        chkLimit.Enabled = Settings.Instance.TodoMode
        ' DragEnter sets Copy only for file drops; for any other data the effect stays None and
        ' the drop is refused.
        lvTarget.AllowDrop = True
    End Sub
End Class
