''' <summary>
''' Shows the saved user ID and licence key for editing. OK stores them and saves the settings file,
''' then runs the "U" check, and the dialog closes with OK only when that check passes. Cancel
''' closes it with Cancel.
''' </summary>
Public Class dlgLicenceKey

    Private Sub dlgLicenceKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUserID.Text = Settings.Instance.UserID
        txtUserKey.Text = Settings.Instance.UserKey
    End Sub

    ''' <summary>
    ''' 入力された登録情報を保存して認証します。認証できなければダイアログは閉じません。
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Settings.Instance.UserID = txtUserID.Text
        Settings.Instance.UserKey = txtUserKey.Text
        ' The values are saved before the check, so a key that is rejected still stays in the
        ' settings file.
        Settings.SaveToBinaryFile()
        If KeyModule.KeyCheck("U") Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("ユーザーIDまたはライセンスキーが正しくありません。", "ライセンス認証", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
